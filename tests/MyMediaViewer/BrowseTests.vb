Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Browsing videos (views, pages, selection, folders, categories, history, special lists,
'shuffle), hover previews and scenes, the lightbox, duplicates and inaccessible files
<Collection("Program")>
Public Class BrowseTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
        'These tests run in the video library (another test may have left the pictures shown)
        p.Run(Sub() mediaType = mediaTypes.movies)
    End Sub

    Private ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'A small video made by ffmpeg; src picks the picture, so two calls with the same src make the same file
    Private Shared Sub makeVideo(ByVal file As String, Optional ByVal src As String = "testsrc=duration=1")
        Dim psi As New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i " & src & ":size=160x120:rate=10 -pix_fmt yuv420p -bitexact """ & file & """")
        psi.UseShellExecute = False
        Using pr As Process = Process.Start(psi)
            pr.WaitForExit()
        End Using
        Assert.True(IO.File.Exists(file))
    End Sub

    'A library folder of new videos, imported as a folder dropped on the video page is (doImportVideoFolders)
    Private Function importVideos(ByVal name As String, ParamArray files() As String) As String
        Dim d As String = p.NewFolder(name)
        Dim n As Integer = 0
        For Each f As String In files
            n += 1
            makeVideo(Path.Combine(d, f), "testsrc=duration=" & n)
        Next
        addFolder(d)
        Return d
    End Function

    Private Sub addFolder(ByVal d As String)
        p.Run(Sub()
                  Dim col As New Microsoft.VisualBasic.Collection
                  If MyMediaViewer.My.MyProject.Forms.frmSettings.doAddMoviePath(d, "", False, False, True) Then col.Add(d, d)
                  doVideoFoldersUpdated(True, False, "", col, False)
              End Sub)
        'On a new library the folder waits for the setup wizard's last step, the import (nav 19)
        If p.Run(Function() getFirstTimeUserParam(0)) <> "3" Then navigate(Sub() M.doMovieNavigate(19))
    End Sub

    Private Function videoID(ByVal d As String, ByVal f As String) As Integer
        Return p.Run(Function() getMovieIDByName(addSlash(d), f))
    End Function

    'Runs what the page calls; a command it queues for the navigation timer (doMovieNavigate) runs on the
    'program's thread before this returns
    Private Sub navigate(ByVal a As Action)
        p.Run(a)
        Dim t As Timer = CType(GetType(frmMain).GetProperty("tmrNavMovies", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(M), Timer)
        Dim until As Date = Now.AddSeconds(90)
        While p.Run(Function() t.Enabled OrElse New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "tmrNavMovies_Tick")) AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Private Function page(Optional ByVal name As String = "videolibrary.htm") As String
        Return File.ReadAllText(Path.Combine(p.Folder, "temp", name))
    End Function

    'The names of the videos on the video page, in page order
    Private Function pageVideos() As List(Of String)
        Dim l As New List(Of String)
        For Each mt As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(page(), "ezfp-video-displayname""[^>]*>([^<]*)<")
            l.Add(mt.Groups(1).Value)
        Next
        Return l
    End Function

    'The folder's videos alone on the video page, as the page's path link shows them
    Private Sub showFolder(ByVal d As String)
        p.Run(Sub() M.doShowVideoByPath(-1, 0, d))
    End Sub

    'Answers the next dialog of type T while it runs: a timer of the program's thread ticks in the dialog's
    'modal loop too. Stop the timer it returns when the step is over.
    Private Function answerDialog(Of T As Form)(ByVal answer As Action(Of T)) As Timer
        Return p.Run(Function()
                         Dim tm As New Timer With {.Interval = 200}
                         AddHandler tm.Tick, Sub()
                                                 For Each f As Form In Application.OpenForms
                                                     If TypeOf f Is T AndAlso f.Visible Then
                                                         tm.Stop()
                                                         answer(CType(f, T))
                                                         Exit Sub
                                                     End If
                                                 Next
                                             End Sub
                         tm.Start()
                         Return tm
                     End Function)
    End Function

    'The page lists the videos as thumbnails, the details view and the grid show the same videos
    <Fact>
    Public Sub VideoPageShowsThumbnailsDetailsAndGrid()
        Dim d As String = importVideos("views", "view one.mp4", "view two.mp4", "view three.mp4")
        Try
            p.Run(Sub() M.doMovieOptions("pageview1"))
            showFolder(d)
            Assert.Equal({"view one", "view three", "view two"}, pageVideos().OrderBy(Function(s) s).ToArray)
            Assert.Contains("(3 videos", page())
            Assert.Contains("class='thumbview' style='display:inline-block;", page())

            p.Run(Sub() M.doMovieOptions("pageview2"))
            Assert.Equal("2", p.Run(Function() getConfigValueByParam("videopageview")))
            showFolder(d)
            Assert.Contains("class='detailsview ezfpadvancedinfo", page())
            Assert.DoesNotContain("class='thumbview' style='display:inline-block;", page())

            p.Run(Sub() M.doMovieOptions("pageview3"))
            showFolder(d)
            Assert.Contains("display:inline;' id=""gridcontainer""", page())
            Dim id As Integer = videoID(d, "view two.mp4")
            Dim idx As Integer = p.Run(Function() M.videogrid_getIndexById(id, True))
            'The grid's cells pass the row's one-based itemnum
            Assert.Contains(">view two<", p.Run(Function() M.videogrid_doRenderColumnData("filename", id, idx + 1)))
            Assert.Contains("""id"": """ & id & """", File.ReadAllText(Path.Combine(p.Folder, "temp", "vidgridsource.json")))
        Finally
            p.Run(Sub() M.doMovieOptions("pageview1"))
        End Try
    End Sub

    'With two videos a page the third is on page 2, which the page's page link shows
    <Fact>
    Public Sub PageLinkShowsTheNextPage()
        Dim d As String = importVideos("pages", "page a.mp4", "page b.mp4", "page c.mp4")
        Dim iso As Boolean = p.Run(Function() g_UseVideoISOLayout)
        Dim perPage As Integer = p.Run(Function() doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos).isoThumbsPerPage)
        Try
            showFolder(d)
            If Not iso Then p.Run(Sub() M.doMovieOptions("vidiso"))
            p.Run(Sub() M.setDisplayOptionValue("ezfp-displayoptions-iso-option", "2"))
            showFolder(d)
            Dim first As List(Of String) = pageVideos()
            Assert.Equal(2, first.Count)
            Assert.Contains("data-page='2'>2</span>", page())
            navigate(Sub() M.doMovieNavigate(1, "ALL:2"))
            Assert.Equal({"page a", "page b", "page c"}, first.Concat(pageVideos()).OrderBy(Function(s) s).ToArray)
        Finally
            p.Run(Sub() M.setDisplayOptionValue("ezfp-displayoptions-iso-option", CStr(perPage)))
            If Not iso Then p.Run(Sub() M.doMovieOptions("vidiso"))
        End Try
    End Sub

    'Rows the page reports selected become the selection; one selected row is the current video
    <Fact>
    Public Sub SelectedRowsBecomeTheSelection()
        Dim d As String = importVideos("select", "sel one.mp4", "sel two.mp4")
        showFolder(d)
        Dim idx As Integer = p.Run(Function() M.videogrid_getIndexById(videoID(d, "sel two.mp4"), True))
        p.Run(Sub()
                  M.videogrid_doGridItemSelectionEvent(idx)
                  M.videogrid_doGridItemSelectionEventComplete(CStr(idx))
              End Sub)
        Assert.Equal(1, p.Run(Function() M.videogrid_getSelectedGridRowsCount()))
        Assert.Equal(addSlash(d) & "sel two.mp4", p.Run(Function() currentMovie))
        p.Run(Sub() M.videogrid_doGridItemSelectionEventComplete(""))
        Assert.Equal(0, p.Run(Function() M.videogrid_getSelectedGridRowsCount()))
    End Sub

    'Home lists the categories; a category shows its videos and no others
    <Fact>
    Public Sub HomeListsCategoriesAndACategoryShowsItsVideos()
        importVideos("catother", "cat other.mp4")
        Dim d As String = importVideos("catfolder", "cat one.mp4", "cat two.mp4")
        Dim category As String = Path.GetFileName(d)
        navigate(Sub() M.doMovieNavigate(33))
        Assert.Equal(0, p.Run(Function() iVideoPage))
        Assert.Contains(">" & category & "<", page())

        navigate(Sub() M.doShowVideoByCategory(-1, category))
        Assert.Equal({"cat one", "cat two"}, pageVideos().OrderBy(Function(s) s).ToArray)
    End Sub

    'A category with subfolders shows its folder page; back returns to Home, forward to the folders
    <Fact>
    Public Sub BackAndForwardStepBetweenHomeAndFolders()
        Dim d As String = p.NewFolder("navfolder")
        makeVideo(Path.Combine(d, "nav root.mp4"))
        Directory.CreateDirectory(Path.Combine(d, "navsub"))
        makeVideo(Path.Combine(d, "navsub", "nav sub.mp4"))
        addFolder(d)
        navigate(Sub() M.doMovieNavigate(33))
        navigate(Sub() M.doShowVideoByCategory(-1, Path.GetFileName(d)))
        Assert.Equal(1, p.Run(Function() iVideoPage))
        Assert.Contains("navsub", page())

        navigate(Sub() M.doNavigateVideoHistory(-1))
        Assert.Equal(0, p.Run(Function() iVideoPage))

        navigate(Sub() M.doNavigateVideoHistory(1))
        Assert.Equal(1, p.Run(Function() iVideoPage))
        Assert.Contains("navsub", page())
    End Sub

    'The folder that Home counts and the folder page lists are the folder its videos are stored under
    <Fact>
    Public Sub CategoryCountsAndShowsItsSubfolder()
        Dim d As String = p.NewFolder("nature")
        makeVideo(Path.Combine(d, "nature root.mp4"))
        Directory.CreateDirectory(Path.Combine(d, "birds"))
        makeVideo(Path.Combine(d, "birds", "bird one.mp4"), "testsrc=duration=2")
        makeVideo(Path.Combine(d, "birds", "bird two.mp4"), "testsrc=duration=3")
        addFolder(d)
        navigate(Sub() M.doMovieNavigate(33))
        Dim catnum As String = Text.RegularExpressions.Regex.Match(page(), "data-catnum=""(\d+)"">" & Path.GetFileName(d) & "<").Groups(1).Value
        Assert.Contains("id='cat_" & catnum & "_cnt'>2 folders<", page())

        navigate(Sub() M.doShowVideoByCategory(-1, Path.GetFileName(d)))
        Dim sub_ As Integer = p.Run(Function() l_videoFolderInfo.totalFolders.FindIndex(Function(f) f.EndsWith("birds")))
        navigate(Sub() M.doNavigateVideoFolder(sub_, 0, "", 0, 1))
        Assert.Equal({"bird one", "bird two"}, pageVideos().OrderBy(Function(s) s).ToArray)
    End Sub

    'The information of a folder with a subfolder (its tile's info on the category's folder page) counts
    'the videos of the folder and its subfolder, not those of a folder beside it whose name begins the same
    <Fact>
    Public Sub FolderInformationCountsOnlyItsOwnVideos()
        Dim d As String = p.NewFolder("herons")
        Directory.CreateDirectory(Path.Combine(d, "birds", "young"))
        Directory.CreateDirectory(Path.Combine(d, "birds2"))
        makeVideo(Path.Combine(d, "birds", "heron one.mp4"))
        makeVideo(Path.Combine(d, "birds", "young", "heron two.mp4"), "testsrc=duration=2")
        makeVideo(Path.Combine(d, "birds2", "heron three.mp4"), "testsrc=duration=3")
        addFolder(d)
        navigate(Sub() M.doMovieNavigate(33))
        navigate(Sub() M.doShowVideoByCategory(-1, Path.GetFileName(d)))
        'the folder's count is made in the background
        Assert.True(PictureTests.waitFor(p, Function() g_vidFolderCount.Values.Any(Function(c) c.path.EndsWith("birds\"))), "folder count")
        Dim birds As Integer = p.Run(Function() l_videoFolderInfo.totalFolders.FindIndex(Function(f) f.EndsWith("birds")))
        p.Run(Sub() M.showMovieInfoDialog("", idx:=birds, typ:=1))
        Assert.Contains("Total Vidoes" & EZFP_SEP & "</b></td><td width='60%'>2<", page("mediainfomaindetails.htm"))
    End Sub

    'Favourites, most viewed and watch later each list only their videos
    <Fact>
    Public Sub SpecialListsShowTheirVideos()
        Dim d As String = importVideos("lists", "fav video.mp4", "viewed video.mp4", "later video.mp4", "plain video.mp4")
        p.Run(Sub()
                  setVidRating(5, CStr(getMovieIDByName(addSlash(d), "fav video.mp4")))
                  ExecSQL("UPDATE movies SET plays = {0}, lastviewdate = {1} WHERE ID = {2}", 30000, Now, getMovieIDByName(addSlash(d), "viewed video.mp4"))
                  'The trial can't add to watch later (addVideoToWatchLater): the row is written as it writes it
                  ExecSQL("INSERT INTO videowatchlater (ID, videoid) VALUES ({0}, {1})", getNextWatchLaterId(), getMovieIDByName(addSlash(d), "later video.mp4"))
              End Sub)

        navigate(Sub() M.doShowFavorites(0, 0))
        Assert.Contains("fav video", pageVideos())
        Assert.DoesNotContain("plain video", pageVideos())

        navigate(Sub() M.doMovieNavigate(5))
        Assert.Equal("viewed video", pageVideos().First)
        Assert.DoesNotContain("plain video", pageVideos())

        navigate(Sub() M.doMovieNavigate(26))
        Assert.Contains("later video", pageVideos())
        Assert.DoesNotContain("plain video", pageVideos())
    End Sub

    'Shuffle shows the same videos in another order
    <Fact>
    Public Sub ShuffleReordersTheVideos()
        Dim names As String() = Enumerable.Range(1, 8).Select(Function(i) "shuffle " & i & ".mp4").ToArray
        Dim d As String = importVideos("shuffle", names)
        showFolder(d)
        Dim before As List(Of String) = pageVideos()
        navigate(Sub() M.doShuffleMedia(0))
        Dim after As List(Of String) = pageVideos()
        Assert.Equal(before.OrderBy(Function(s) s), after.OrderBy(Function(s) s))
        Assert.NotEqual(before, after)
    End Sub

    'The page's "show scenes" icon makes frames of the video with ffmpeg and shows them
    <Fact>
    Public Sub ShowScenesMakesFrames()
        Dim d As String = p.NewFolder("scenes")
        makeVideo(Path.Combine(d, "scene video.mp4"), "testsrc=duration=20")
        addFolder(d)
        showFolder(d)
        Dim id As Integer = videoID(d, "scene video.mp4")
        p.Run(Sub() M.doShowVideoThumbnail(1, id, M.videogrid_getIndexById(id, True)))
        'The frames go into the database (videoscenes) and the scenes page shows them
        Dim until As Date = Now.AddSeconds(60)
        While Not (File.Exists(Path.Combine(p.Folder, "temp", "videoscenes.htm")) AndAlso page("videoscenes.htm").Contains("data-vid='" & id & "'")) AndAlso Now < until
            Threading.Thread.Sleep(200)
        End While
        Assert.True(p.Run(Function() getRecordCountBySQL("videoscenes", "videoid = " & id)) >= 2)
        Assert.Contains("window.external.doVideoScenes_Play", page("videoscenes.htm"))
        'The page's frames are files of the scenes cache (GDI+ writes them at the native path)
        Assert.NotEmpty(Directory.GetFiles(Path.Combine(p.Folder, "cache", "video_scenes", CStr(id)), "*.jpg", SearchOption.AllDirectories))
        Assert.DoesNotContain(Directory.GetFiles(Path.GetDirectoryName(p.Folder)), Function(f) f.Contains("\"))
    End Sub

    'Hovering a thumbnail makes its preview with ffmpeg; previews made in the background for the videos
    'the page shows end even when one cannot be made (no ffmpeg to make it with)
    <Fact>
    Public Sub HoverMakesAPreview()
        Dim d As String = p.NewFolder("hover")
        makeVideo(Path.Combine(d, "hover video.mp4"), "testsrc=duration=5")
        makeVideo(Path.Combine(d, "other video.mp4"), "testsrc=duration=3")
        addFolder(d)
        showFolder(d)
        Dim id As Integer = videoID(d, "hover video.mp4")
        Dim other As Integer = videoID(d, "other video.mp4")
        withHoverMode("Video", Sub()
                                   Assert.True(p.Run(Function() isVideoThumbnailPreview()))
                                   p.Run(Sub() M.doMovieThumbPreview(1, id, M.videogrid_getIndexById(id, True)))
                                   Dim exists As Boolean = False
                                   Dim until As Date = Now.AddSeconds(60)
                                   While Not exists AndAlso Now < until
                                       Threading.Thread.Sleep(200)
                                       p.Run(Sub() getVideoThumbnailPreviewFilename(addSlash(d) & "hover video.mp4", exists))
                                   End While
                                   Assert.True(exists)
                                   Dim before As Boolean = p.Run(Function() MyMediaViewer.My.MyProject.Forms.frmSettings.chkBackgroundGenerateVideoPreviewGif.Checked)
                                   Dim ffmpeg As String = p.Run(Function() EZFPThumbnailPreviewPath)
                                   Try
                                       'As the page asks when the other video's thumbnail comes into view, on a machine without ffmpeg
                                       Assert.True(p.Run(Function()
                                                             MyMediaViewer.My.MyProject.Forms.frmSettings.chkBackgroundGenerateVideoPreviewGif.Checked = True
                                                             EZFPThumbnailPreviewPath = ""
                                                             M.doGenerateBackgroundVideoPreview(M.videogrid_getIndexById(other, True), CStr(other))
                                                             Return M.bgwVideoPreviewHoverThumnails.IsBusy
                                                         End Function))
                                       Assert.True(LibraryTests.WaitFor(Function() Not p.Run(Function() M.bgwVideoPreviewHoverThumnails.IsBusy)))
                                   Finally
                                       p.Run(Sub()
                                                 MyMediaViewer.My.MyProject.Forms.frmSettings.chkBackgroundGenerateVideoPreviewGif.Checked = before
                                                 M.doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
                                                 EZFPThumbnailPreviewPath = ffmpeg
                                             End Sub)
                                   End Try
                               End Sub)
    End Sub

    'The hover thumbnails' mode ("Off", "Image slideshow" or "Video") set for the action, then put back
    Private Sub withHoverMode(mode As String, action As Action)
        Dim before As Integer = p.Run(Function() videoThumbnailPreview)
        Try
            p.Run(Sub() M.setDisplayOptionValue("ezfp-displayoptions-hoverthumbnails", mode))
            action()
        Finally
            p.Run(Sub() M.setDisplayOptionValue("ezfp-displayoptions-hoverthumbnails", {"Off", "Image slideshow", "Video"}(before)))
        End Try
    End Sub

    'Hovering in "Image slideshow" mode makes the frames with ffmpeg and their videopreview rows; the next
    'hover writes the frames (deleted when a preview ends) back from those rows
    <Fact>
    Public Sub HoverSlideshowMakesFramesAndTheirRows()
        Dim d As String = p.NewFolder("slideshow")
        makeVideo(Path.Combine(d, "slide video.mp4"), "testsrc=duration=20")
        addFolder(d)
        showFolder(d)
        Dim id As Integer = videoID(d, "slide video.mp4")
        Dim hover = Sub()
                        p.Run(Sub() M.doMovieThumbPreview(1, id, M.videogrid_getIndexById(id, True)))
                        Assert.True(LibraryTests.WaitFor(Function() p.Run(Function() M.bgwThumbPreview.IsBusy)))
                        Assert.True(LibraryTests.WaitFor(Function() Not p.Run(Function() M.bgwThumbPreview.IsBusy)))
                    End Sub
        withHoverMode("Image slideshow", Sub()
                                             hover()
                                             Assert.True(p.Run(Function() getRecordCountBySQL("videopreview", "videoid = " & id)) > 0)
                                             hover()
                                             Assert.DoesNotContain(Directory.GetFiles(Path.GetDirectoryName(p.Folder)), Function(f) f.Contains("\"))
                                         End Sub)
    End Sub

    'The lightbox of a video is filled from the video's details
    <Fact>
    Public Sub LightboxShowsTheVideosDetails()
        Dim d As String = importVideos("lightbox", "light one.mp4", "light two.mp4")
        showFolder(d)
        Dim id As Integer = videoID(d, "light two.mp4")
        Dim idx As Integer = p.Run(Function() M.videogrid_getIndexById(id, True))
        p.Run(Sub() M.NavVideoThumbnailPanel(idx, False))
        Dim details As String = p.Run(Function()
                                          Dim sb As New Text.StringBuilder
                                          Dim info As New MediaInfoDetails(mediaTypes.movie)
                                          doGetVideoInfoDetails(sb, CStr(id), 1, info)
                                          Return info.movieDetails(0).filename & "|" & sb.ToString
                                      End Function)
        Assert.StartsWith("light two.mp4|", details)
        Assert.Contains("160w x 120h", details)
    End Sub

    'The two copies of a video are listed as duplicates; purging keeps the chosen one and deletes the other
    <Fact>
    Public Sub DuplicatesAreListedAndPurged()
        Dim d As String = p.NewFolder("dupes")
        makeVideo(Path.Combine(d, "dupe keep.mp4"), "testsrc2=duration=3")
        makeVideo(Path.Combine(d, "dupe copy.mp4"), "testsrc2=duration=3")
        makeVideo(Path.Combine(d, "dupe other.mp4"), "testsrc2=duration=4")
        addFolder(d)
        p.Run(Sub() M.doFindVidDuplicates())
        Assert.Contains("dupe keep", pageVideos())
        Assert.Contains("dupe copy", pageVideos())
        Assert.DoesNotContain("dupe other", pageVideos())

        Dim keep As Integer = videoID(d, "dupe keep.mp4")
        'Yes to "Delete 1 duplicate video?", OK to "Duplicate processing complete." when no other duplicates are left
        Dim yes As Timer = answerDialog(Of frmEZFPProcessFiles)(Sub(f) f.DialogResult = DialogResult.Yes)
        Dim ok As Timer = answerDialog(Of frmEZFPMessageBox)(Sub(f) f.DialogResult = DialogResult.OK)
        p.Run(Sub() M.doPurgeDuplicateVideos(CStr(keep)))
        p.Run(Sub()
                  yes.Stop()
                  ok.Stop()
              End Sub)
        Assert.Equal(-1, videoID(d, "dupe copy.mp4"))
        Assert.Equal(keep, videoID(d, "dupe keep.mp4"))
        Assert.False(File.Exists(Path.Combine(d, "dupe copy.mp4")))
        Assert.True(File.Exists(Path.Combine(d, "dupe keep.mp4")))
    End Sub

    'A video whose file is gone is listed as inaccessible, the others are not
    <Fact>
    Public Sub InaccessibleVideosAreListed()
        Dim d As String = importVideos("gone", "gone video.mp4", "here video.mp4")
        File.Delete(Path.Combine(d, "gone video.mp4"))
        navigate(Sub() M.doFindVidInaccessible())
        Assert.Contains("Inaccessible Videos", page())
        Assert.Contains("gone video", pageVideos())
        Assert.DoesNotContain("here video", pageVideos())
    End Sub

    'The storage-location tree, from its root: ticking a folder lists its videos and its sub-folder's, each once (not a sibling's)
    <Fact>
    Public Sub StorageTreeFolderListsItsVideos()
        Dim d As String = p.NewFolder("storage")
        Directory.CreateDirectory(Path.Combine(d, "Nature", "Birds"))
        Directory.CreateDirectory(Path.Combine(d, "Nature2"))
        makeVideo(Path.Combine(d, "Nature", "mountain sunrise.mp4"))
        makeVideo(Path.Combine(d, "Nature", "Birds", "sparrow nest.mp4"), "testsrc=duration=2")
        makeVideo(Path.Combine(d, "Nature", "Birds", "owl flight.mp4"), "testsrc=duration=3")
        makeVideo(Path.Combine(d, "Nature2", "river bend.mp4"), "testsrc=duration=4")
        addFolder(d)
        p.Run(Sub() refreshVidFolders())
        Assert.True(LibraryTests.WaitFor(Function() p.Run(Function() gEZFP_MediaFolderCache.videoFoldersOnly_completefolderList.Cast(Of String).Any(Function(s) s.StartsWith(d)) AndAlso Not M.bwGetFolders.IsBusy)))
        'The nodes the tree gets when a node is expanded (the page passes a node's tooltip back)
        Dim children = Function(node As String) As List(Of String)
                           p.Run(Sub() M.videoFoldersOnly_doFolderVidExpanded(node, mediaTypes.videofolders))
                           Return Text.RegularExpressions.Regex.Matches(page("vidfoldersource.json"), """tooltip"": ""([^""]*)""").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value.Replace("\\", "\")).ToList
                       End Function
        Dim folder As String = children(children("Video Folders").Single).Single(Function(n) n.Contains(Path.GetFileName(d)))
        Dim nature As String = children(folder).Single(Function(n) n.EndsWith("Nature"))
        Dim birds As String = children(nature).Single
        Const classes As String = "ezfpcustomfolder ezfpselect ezfpfolderonlyview"
        'The page passes haschildren True for a node with sub-folders (lazy), False for a leaf
        Dim tick = Function(node As String, hasSub As Boolean) As List(Of String)
                       Try
                           navigate(Sub() M.doUpdateFolderSelected(node, True, classes, hasSub, "", "select", ""))
                           Return pageVideos().OrderBy(Function(v) v).ToList
                       Finally
                           navigate(Sub() M.doUpdateFolderSelected(node, False, classes, hasSub, "", "select", ""))
                       End Try
                   End Function
        Assert.Equal({"mountain sunrise", "owl flight", "sparrow nest"}, tick(nature, True))
        Assert.Equal({"owl flight", "sparrow nest"}, tick(birds, False))
    End Sub
End Class
