Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Media information (frmMediaInfo, TMDb import, cast, media art, rating/favourites/watch later)
<Collection("Program")>
Public Class MediaInfoTests
    Implements IClassFixture(Of WebServicesStandIn)
    Private ReadOnly p As ProgramFixture
    Private ReadOnly web As WebServicesStandIn
    Public Sub New(p As ProgramFixture, web As WebServicesStandIn)
        Me.p = p
        Me.web = web
        web.PointProgramAtMe(p)
        'The info dialog of a video is opened from the video library
        p.Run(Sub() mediaType = mediaTypes.movies)
    End Sub

    Private ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    Private ReadOnly Property MI As frmMediaInfo
        Get
            Return MyMediaViewer.My.MyProject.Forms.frmMediaInfo
        End Get
    End Property

    'A library folder with one video, imported; returns the video's path as the program writes it
    Private Function addVideo(name As String) As String
        Dim d As String = p.NewFolder("info")
        LibraryTests.MakeVideo(d, name)
        p.Run(Sub()
                  Dim cat As String = ""
                  doAddMediaPath(d, 0, -1, "", cat, False, False, False, True)
                  M.refreshNewMovies(True, New Collection From {addSlash(d)})
              End Sub)
        Return addSlash(d) & name
    End Function

    'Answers the next dialog of type T once the program shows it modally (a timer of the program's thread,
    'which also ticks in the dialog's modal loop)
    Friend Shared Sub Answer(Of T As Form)(p As ProgramFixture, act As Action(Of T))
        p.Run(Sub()
                  Dim tm As New Timer With {.Interval = 200}
                  Dim tries As Integer = 0
                  AddHandler tm.Tick, Sub()
                                          tries += 1
                                          For Each f As Form In Application.OpenForms
                                              If TypeOf f Is T AndAlso f.Visible AndAlso f.Modal Then
                                                  tm.Stop()
                                                  act(CType(f, T))
                                                  Exit Sub
                                              End If
                                          Next
                                          If tries > 300 Then tm.Stop()
                                      End Sub
                  tm.Start()
              End Sub)
    End Sub

    Private Function count(table As String, where As String) As Integer
        Return p.Run(Function() getRecordCountBySQL(table, where))
    End Function

    'The info dialog of a video; the page's edits (title, description, rating, a tag, the file
    'name) go through window.external as the page sends them
    <Fact>
    Public Sub EditMediaInfoOfAVideo()
        Dim f As String = addVideo("edit me.mp4")
        p.Run(Sub() M.showMovieInfoDialog(f))
        Dim id As Integer = p.Run(Function() CInt(MI.currentContentID))
        Assert.True(id > 0)
        Assert.True(p.Run(Function() MI.Visible))
        p.Run(Sub()
                  MI.doUpdateData(2, "A Title")
                  MI.doUpdateData(3, "Line one" & vbCrLf & "Line two")
                  MI.doSetContentRating(4, id)
                  MI.doAddNewTagToMedia("Beach;Summer")
                  MI.doUpdateData(1, "renamed by info")
              End Sub)
        Assert.Equal(1, count("movies", "ID = " & id & " AND title = 'A Title' AND rating = 8"))
        Assert.Equal("Line one" & vbCrLf & "Line two", p.Run(Function() getMediaDescription(mediaTypes.movie, "", id, True)))
        Dim renamed As String = f.Replace("edit me", "renamed by info")
        Assert.True(File.Exists(renamed))
        Assert.False(File.Exists(f))
        Assert.Equal(1, count("movies", "ID = " & id & " AND filename = 'renamed by info.mp4'"))
        Assert.Equal(renamed, p.Run(Function() MI.currentContentInfo))
        'The tags stay with the renamed file
        Assert.Equal(1, count("keyword", "remoteID = " & id & " AND keytags = '""Beach"" ""Summer""'"))
        Assert.Equal({"Beach", "Summer"}, p.Run(Function() g_movieInfoKeywords.Values.OrderBy(Function(t) t).ToArray))
    End Sub

    'Selects the video as the grid page reports a click on its row
    Private Sub selectVideo(f As String)
        p.Run(Sub()
                  M.videogrid_doClearSelectedRows()
                  Dim idx As Integer = g_videoGridRowsByName(f)
                  M.videogrid_doGridItemSelectionEvent(idx)
                  M.videogrid_doGridItemSelectionEventComplete(CStr(idx))
              End Sub)
    End Sub

    'The Actors tag page, then "Tag information" on the tag as the page sends it
    Private Sub showTagInformation(tag As String)
        p.Run(Sub()
                  Dim catIdx As Integer = getTagCategoryIdxByName("Actors")
                  M.doGenerateVideoTagCategoryPage(catIdx, 1)
                  Dim pos As Integer = Enumerable.Range(1, g_VideoTagCategory.Count).First(Function(i) CStr(g_VideoTagCategory(i)) = tag)
                  M.doVideoTagCategoryOptions(7, catIdx, pos)
              End Sub)
    End Sub

    Private Function videoID(f As String) As Integer
        Return p.Run(Function() getMovieIDByName(splitFileAndPath(f, True), splitFileAndPath(f, False)))
    End Function

    'A new file name that another file in the folder has is refused: the program says so, the file and its
    'row keep their name and the field shows it again
    <Fact>
    Public Sub RenameToAnExistingNameIsRefused()
        Dim f As String = addVideo("first.mp4")
        Dim id As Integer = videoID(f)
        File.WriteAllText(f.Replace("first.mp4", "second.mp4"), "another file")
        p.Run(Sub() M.showMovieInfoDialog(f))
        Dim said As String = ""
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                               said = b.lblMessage.Text
                                                               b.DialogResult = DialogResult.OK
                                                           End Sub)
        p.Run(Sub() MI.doUpdateData(1, "second"))
        Assert.Equal("Filename already exists!", said)
        Assert.True(File.Exists(f))
        Assert.Equal(1, count("movies", "ID = " & id & " AND filename = 'first.mp4'"))
        Assert.Equal("first.mp4", p.Run(Function() MI.txtFilename.Text))
    End Sub

    'The video's context menu "Import TMDb info": the search finds the title at the TMDb stand-in,
    'the result list asks which one, and title, overview, tags, certification, poster (thumbnail and
    'media art) and the cast's pictures are imported
    <Fact>
    Public Sub ImportVideoInfoFromTMDb()
        web.WriteFile("tmdb/movie/91001.json", "{""id"":91001,""title"":""Quiet Harbour"",""original_title"":""Quiet Harbour"",""release_date"":""2004-06-01""," &
                      """overview"":""A lighthouse keeper waits."",""poster_path"":""/qh_poster.jpg"",""genres"":[{""id"":18,""name"":""Drama""}]," &
                      """keywords"":{""keywords"":[],""results"":[{""id"":1,""name"":""lighthouse""}]}," &
                      """credits"":{""cast"":[{""id"":7001,""name"":""Ann Keeper"",""character"":""Keeper"",""gender"":1,""profile_path"":""/ann.jpg""}],""crew"":[{""name"":""Dee Rector"",""job"":""Director""}]}," &
                      """release_dates"":{""results"":[{""iso_3166_1"":""US"",""release_dates"":[{""certification"":""PG-13""}]}]}}")
        LibraryTests.MakePicture(Path.Combine(web.Folder, "tmdb", "images"), "qh_poster.jpg")
        LibraryTests.MakePicture(Path.Combine(web.Folder, "tmdb", "images"), "ann.jpg")
        Dim f As String = addVideo("Quiet Harbour.mp4")
        Dim id As Integer = videoID(f)
        selectVideo(f)
        Answer(Of frmEZFPProcessFiles)(p, Sub(d) d.DialogResult = DialogResult.Yes)
        p.Run(Sub() M.ImportTMDbInfoToolStripMenuItem.PerformClick())

        Assert.Equal(1, count("movies", "ID = " & id & " AND title = 'Quiet Harbour' AND mpaa = 'PG-13'"))
        Dim desc As String = p.Run(Function() getMediaDescription(mediaTypes.movie, "", id, False))
        Assert.Contains("Overview: A lighthouse keeper waits.", desc)
        Assert.Contains("Dee Rector - Director", desc)
        Dim tags() As String = p.Run(Function() getAssignedTags(f, id))
        Assert.Equal({"2004", "Ann Keeper", "Drama", "Lighthouse"}, tags)
        Assert.Equal(1, count("mediaart", "remoteID = " & id & " AND flag = 'M' AND imagetype = 3"))
        Assert.True(p.Run(Function() g_VideoThumbnailTools.isCustomThumbnail(f)))
        Assert.True(p.Run(Function() getTagImageFilename(getActressCategory(), "Ann Keeper")).Length > 0)
    End Sub

    'A cast member's tag info (frmEditCast, from "Tag information" on the tag page): the name edited on the
    'page renames the tag, and "download info" takes the biography from the TMDb stand-in
    <Fact>
    Public Sub EditCastMemberAndDownloadCastInfo()
        web.WriteFile("tmdb/person/7100.json", "{""id"":7100,""name"":""Bo Keeper"",""gender"":2,""profile_path"":""/bo.jpg"",""biography"":""Bo Keeper grew up by the sea.""}")
        LibraryTests.MakePicture(Path.Combine(web.Folder, "tmdb", "images"), "bo.jpg")
        p.Run(Sub()
                  addNewTagValueToCategory("Bo Kepper", "Actors", True, True)
                  updateTagInformation(True)
                  'The notice about TMDb is asked before the download
                  setConfigValueByParam("tmdbnotice", "", Nothing, False, True)
              End Sub)
        Answer(Of frmEditCast)(p, Sub(d)
                                                         d.doUpdateData(1, "Bo Keeper")
                                                         Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.Yes)
                                                         d.doDownloadCastInfoWrapper()
                                                         d.btnOk.PerformClick()
                                                     End Sub)
        'The tag page of the category, then "Tag information" on the tag as the page sends it
        showTagInformation("Bo Kepper")

        Assert.Equal("Bo Keeper grew up by the sea.", p.Run(Function() getMediaDescription(mediaTypes.tag, "TAG:Actors:Bo Keeper", "", False)))
        Assert.Equal(1, count("searchcriteria", "movie = 'SEARCHTAGINFO' AND category = 'Actors' AND value1 = 'Bo Keeper'"))
        Assert.Equal(0, count("searchcriteria", "movie = 'SEARCHTAGINFO' AND value1 = 'Bo Kepper'"))
    End Sub

    'A cast member who has a picture, whose new picture cannot be fetched, still gets the biography
    <Fact>
    Public Sub CastInfoIsKeptWhenTheNewPictureCannotBeFetched()
        web.WriteFile("tmdb/person/7200.json", "{""id"":7200,""name"":""Cy Harbour"",""gender"":2,""profile_path"":""/cy-missing.jpg"",""biography"":""Cy Harbour mends nets.""}")
        Dim tagFolder As String = Path.Combine(p.Run(Function() LocalAppTagImageFolder).Replace("\", Path.DirectorySeparatorChar), "Actors")
        Directory.CreateDirectory(tagFolder)
        LibraryTests.MakePicture(tagFolder, "Cy Harbour.jpg")
        p.Run(Sub()
                  addNewTagValueToCategory("Cy Harbour", "Actors", True, True)
                  updateTagInformation(True)
                  setConfigValueByParam("tmdbnotice", "", Nothing, False, True)
              End Sub)
        Answer(Of frmEditCast)(p, Sub(d)
                                      Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.Yes)
                                      d.doDownloadCastInfoWrapper()
                                      d.btnOk.PerformClick()
                                  End Sub)
        showTagInformation("Cy Harbour")

        Assert.Equal("Cy Harbour mends nets.", p.Run(Function() getMediaDescription(mediaTypes.tag, "TAG:Actors:Cy Harbour", "", False)))
    End Sub

    'The art page of the info dialog: a picture pasted from the clipboard and one chosen as a file
    'are added, the second is moved up, made the video's thumbnail and removed
    <Fact>
    Public Sub ManageMediaArt()
        Dim pic As String = LibraryTests.MakePicture(p.NewFolder("art"), "cover.jpg", Color.Red)
        Dim copied As String = LibraryTests.MakePicture(Path.GetDirectoryName(pic), "copied.jpg", Color.Blue)
        Dim f As String = addVideo("art.mp4")
        Dim id As Integer = videoID(f)
        p.Run(Sub() M.showMovieInfoDialog(f, selectTab:=4))
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                               'A picture file copied
                                                               Clipboard.SetFileDropList(New Specialized.StringCollection From {copied})
                                                               click(b.cbMediaArtPaste)
                                                               b.DialogResult = DialogResult.OK
                                                           End Sub)
        p.Run(Sub() click(MI.cbArtAdd))
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                               b.txtMediaArtFile.Text = pic
                                                               b.DialogResult = DialogResult.OK
                                                           End Sub)
        p.Run(Sub() click(MI.cbArtAdd))
        Assert.Equal(1, count("mediaart", "remoteID = " & id & " AND flag = 'M' AND position = 1"))
        Assert.Equal(1, count("mediaart", "remoteID = " & id & " AND flag = 'M' AND position = 2"))

        'The page lists the art once its worker has read it
        Dim until As Date = Now.AddSeconds(20)
        While artPanels().Count < 2 AndAlso Now < until
            Threading.Thread.Sleep(200)
        End While
        Dim second As EZFPMediaArtPanel = artPanels().First(Function(a) p.Run(Function() a.position) = 2)
        Dim secondID As Integer = p.Run(Function() second.ID)
        p.Run(Sub() click(second.cbMoveUp))
        Assert.Equal(1, count("mediaart", "ID = " & secondID & " AND position = 1"))

        Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.Yes)
        p.Run(Sub() click(second.cbSetAsThumbnail))
        Dim thumb As String = p.Run(Function() g_VideoThumbnailTools.getVideoThumbnail(f, CStr(id), True, ""))
        Using fs As New FileStream(thumb, FileMode.Open, FileAccess.Read)
            Using b As New Bitmap(fs)
                Dim c As Color = b.GetPixel(b.Width \ 2, b.Height \ 2)
                Assert.True(c.R > 200 AndAlso c.G < 60 AndAlso c.B < 60, "thumbnail colour " & c.ToString)
            End Using
        End Using

        p.Run(Sub() click(second.cbRemove))
        Assert.Equal(0, count("mediaart", "ID = " & secondID))
        Assert.Equal(1, count("mediaart", "remoteID = " & id & " AND flag = 'M' AND position = 1"))
    End Sub

    'The page's stars rate the video, "Add to favorites" gives it the favourite rating, "Watch later"
    'is refused to the unregistered copy (it asks for a key, nothing is stored) and the folder goes to the
    'favourite folders
    <Fact>
    Public Sub RateFavouriteAndWatchLater()
        Dim f As String = addVideo("rate me.mp4")
        Dim id As Integer = videoID(f)
        p.Run(Sub() M.doSetContentRating(3, id))
        Assert.Equal(1, count("movies", "ID = " & id & " AND rating = 6"))

        selectVideo(f)
        Dim fav As Integer = p.Run(Function() CInt(MyMediaViewer.My.MyProject.Forms.frmSettings.cmboFavRating.Text))
        p.Run(Sub() M.AddToFavoritesToolStripMenuItem1.PerformClick())
        Assert.Equal(1, count("movies", "ID = " & id & " AND rating = " & fav * 2))

        Dim asked As String = ""
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                               asked = b.Text
                                                               b.DialogResult = DialogResult.No
                                                           End Sub)
        p.Run(Sub() M.AddToWatchLaterToolStripMenuItem.PerformClick())
        Assert.NotEqual("", asked)
        Assert.Equal(0, count("videowatchlater", "videoid = " & id))

        Dim folder As String = splitFileAndPath(f, True)
        p.Run(Sub() M.doFolderCommand(1))
        'The folder is its category's only folder: the category becomes the favourite
        Assert.Equal(1, count("favoritefolders", "mtype = 0 AND fullpath = '" & Path.GetFileName(removeSlash(folder)) & EZFP_CATEGORY & "'"))
    End Sub

    Private Function artPanels() As List(Of EZFPMediaArtPanel)
        Return p.Run(Function() GetAllControlsRecursive(New List(Of Control), MI.pnlMediaArt).OfType(Of EZFPMediaArtPanel).ToList)
    End Function

    'A click on a control, as the control raises it
    Private Shared Sub click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Function getAssignedTags(f As String, id As Integer) As String()
        Dim k As New Dictionary(Of String, String)
        loadAssignedKeywords(f, k, Nothing, Nothing, mediaTypes.movie, False, True, CStr(id), False)
        Return k.Values.OrderBy(Function(t) t).ToArray
    End Function

End Class

'The stand-in of the vendor's web services and TMDb (stubs/EZFPWebServices) on 127.0.0.1, answering from a
'folder the tests write
Public Class WebServicesStandIn
    Implements IDisposable

    Public ReadOnly Folder As String
    Public ReadOnly URL As String
    Private ReadOnly server As Process

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "ezfp-tests", Guid.NewGuid.ToString("N"), "webservices")
        Directory.CreateDirectory(Path.Combine(Folder, "tmdb", "movie"))
        Directory.CreateDirectory(Path.Combine(Folder, "tmdb", "person"))
        Directory.CreateDirectory(Path.Combine(Folder, "tmdb", "images"))
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        URL = "http://127.0.0.1:" & port & "/"
        Dim si As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EZFPWebServices.exe") & """ " & port & " """ & Folder & """")
        si.UseShellExecute = False
        si.RedirectStandardOutput = True
        server = Process.Start(si)
        Assert.StartsWith("listening", server.StandardOutput.ReadLine())
    End Sub

    'The program's address settings point at this stand-in. frmMediaInfo reads its TMDb address when it is
    'made, so the window is made anew after the settings change, as at a start with these settings.
    Public Sub PointProgramAtMe(p As ProgramFixture)
        p.Run(Sub()
                  If MyMediaViewer.My.Settings.VendorServerURL = URL Then Exit Sub
                  For Each name As String In {"VendorServerURL", "UpdateCheckServerURL", "DownloadParamsServerURL", "MediaConfigServerURL", "SetupDownloadServerURL", "TMDbWebsiteURL"}
                      MyMediaViewer.My.Settings(name) = URL
                  Next
                  MyMediaViewer.My.Settings("TMDbAPIURL") = URL & "3/"
                  MyMediaViewer.My.Settings("RegistrationServerURL") = URL & "adminphp/ezfpregistration.php"
                  MyMediaViewer.My.MyProject.Forms.frmMediaInfo = Nothing
              End Sub)
    End Sub

    Public Sub WriteFile(name As String, text As String)
        Dim f As String = Path.Combine(Folder, name.Replace("/", Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        File.WriteAllText(f, text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            server.Kill()
        Catch
        End Try
        server.Dispose()
    End Sub
End Class
