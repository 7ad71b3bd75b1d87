Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Building the library (setup wizard, adding video and image folders, importing files,
'downloading, refreshing, managing folders and categories, the folder browser)
<Collection("Program")>
Public Class LibraryTests
    Implements IDisposable
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim left As String = CloseDialogs(p)
        Assert.True(left = "", "dialogs left open: " & left)
    End Sub

    Private Shared ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'The program's settings window (its default instance: use on the program's thread)
    Friend Shared ReadOnly Property Settings As frmSettings
        Get
            Return MyMediaViewer.My.MyProject.Forms.frmSettings
        End Get
    End Property

    'A 2 s video made by ffmpeg
    Friend Shared Function MakeVideo(folder As String, name As String) As String
        Dim f As String = Path.Combine(folder, name)
        Dim psi As New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=duration=2:size=320x240:rate=25 -pix_fmt yuv420p """ & f & """") With {.UseShellExecute = False}
        Using pr As Process = Process.Start(psi)
            If Not pr.WaitForExit(60000) Then pr.Kill()
        End Using
        Assert.True(File.Exists(f))
        Return f
    End Function

    'A picture saved through a FileStream
    Friend Shared Function MakePicture(folder As String, name As String, Optional c As Color = Nothing) As String
        Dim f As String = Path.Combine(folder, name)
        Using b As New Bitmap(64, 48)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(If(c.IsEmpty, Color.SteelBlue, c))
            End Using
            Using fs As New FileStream(f, FileMode.Create)
                b.Save(fs, Imaging.ImageFormat.Jpeg)
            End Using
        End Using
        Return f
    End Function

    'A dialog the test expects the program to show and what the test does in it
    Friend Class Reply
        Public ReadOnly Accepts As Func(Of Form, Boolean)
        Public ReadOnly Act As Action(Of Form)
        Public ReadOnly Name As String
        Public Sub New(name As String, accepts As Func(Of Form, Boolean), act As Action(Of Form))
            Me.Name = name
            Me.Accepts = accepts
            Me.Act = act
        End Sub
    End Class

    Friend Shared Function Answer(Of T As Form)(act As Action(Of T)) As Reply
        Return New Reply(GetType(T).Name, Function(f) TypeOf f Is T, Sub(f) act(CType(f, T)))
    End Function

    'The folder picked in the folder browser
    Friend Shared Function ChooseFolder(folder As String) As Reply
        Return Answer(Of frmFolderBrowser)(Sub(f)
                                               f.txtSelectedFolder.Text = folder
                                               f.DialogResult = DialogResult.OK
                                           End Sub)
    End Function

    'The files picked in the file dialog ofd (Mono's FileDialog: its file name box and Open/Save button)
    Friend Shared Function ChooseFiles(ofd As FileDialog, ParamArray files() As String) As Reply
        Return New Reply("file dialog", Function(f) f.GetType.Name = "DialogForm",
                         Sub(f)
                             Dim fl As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                             CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(ofd), ComboBox).Text = String.Join(" ", files.Select(Function(x) """" & x & """"))
                             CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(ofd), Button).PerformClick()
                         End Sub)
    End Function

    'Runs action on the program's thread and answers the modal dialogs shown meanwhile, each with the
    'first reply not yet used that accepts it (a timer of the program's thread, which ticks in the dialogs'
    'modal loops, posts the reply, so a reply may open further dialogs). Work that the action leaves to the
    'program's timers runs on until every reply is used, a minute at most. A dialog that no reply accepts is
    'cancelled after 10 s and fails the test, as does a reply left unused: no dialog is left waiting.
    Friend Shared Sub Answering(p As ProgramFixture, action As Action, ParamArray replies() As Reply)
        Dim unexpected As New List(Of String)
        Dim used(replies.Length - 1) As Boolean
        p.Run(Sub()
                  Dim handled As New List(Of Form)
                  Dim seen As New Dictionary(Of Form, Date)
                  Dim tm As New Timer With {.Interval = 100}
                  AddHandler tm.Tick, Sub()
                                          Try
                                              handled.RemoveAll(Function(x) Not x.Visible)
                                              For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                                  If Not f.Visible OrElse Not f.Modal OrElse handled.Contains(f) Then Continue For
                                                  Dim i As Integer = -1
                                                  For k As Integer = 0 To replies.Length - 1
                                                      If Not used(k) AndAlso replies(k).Accepts(f) Then
                                                          i = k
                                                          Exit For
                                                      End If
                                                  Next
                                                  If i >= 0 Then
                                                      used(i) = True
                                                      handled.Add(f)
                                                      'the same form shown again at once is a new dialog
                                                      Dim hidden As EventHandler = Nothing
                                                      hidden = Sub(sender, e)
                                                                   If Not CType(sender, Form).Visible Then
                                                                       handled.Remove(CType(sender, Form))
                                                                       RemoveHandler CType(sender, Form).VisibleChanged, hidden
                                                                   End If
                                                               End Sub
                                                      AddHandler f.VisibleChanged, hidden
                                                      seen.Remove(f)
                                                      Dim r As Reply = replies(i)
                                                      Dim d As Form = f
                                                      f.BeginInvoke(New Action(Sub() r.Act(d)))
                                                  ElseIf Not seen.ContainsKey(f) Then
                                                      seen(f) = Date.Now
                                                  ElseIf Date.Now - seen(f) > TimeSpan.FromSeconds(10) Then
                                                      unexpected.Add(f.GetType.Name & " """ & f.Text & """")
                                                      handled.Add(f)
                                                      seen.Remove(f)
                                                      f.DialogResult = DialogResult.Cancel
                                                  End If
                                              Next
                                          Catch ex As Exception
                                          End Try
                                      End Sub
                  tm.Start()
                  Try
                      action()
                      Dim till As Date = Date.Now.AddMinutes(1)
                      Do While used.Contains(False) AndAlso Date.Now < till
                          Application.DoEvents()
                          Threading.Thread.Sleep(20)
                      Loop
                  Finally
                      tm.Stop()
                      tm.Dispose()
                  End Try
              End Sub)
        Assert.True(unexpected.Count = 0, "dialog not expected: " & String.Join(", ", unexpected))
        Assert.True(Not used.Contains(False), "dialog not shown: " & String.Join(", ", replies.Where(Function(r, i) Not used(i)).Select(Function(r) r.Name)))
    End Sub

    'Answering for a function: its result
    Friend Shared Function Answered(Of T)(p As ProgramFixture, f As Func(Of T), ParamArray replies() As Reply) As T
        Dim r As T
        Answering(p, Sub() r = f(), replies)
        Return r
    End Function

    'Closes (Cancel) the program's modal dialogs still open after a test and names them
    Friend Shared Function CloseDialogs(p As ProgramFixture) As String
        Dim r As IAsyncResult = ProgramFixture.Main.BeginInvoke(New Func(Of String)(Function()
                                                                                      Dim names As New List(Of String)
                                                                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                                                                          If f.Visible AndAlso f.Modal Then
                                                                                              names.Add(f.GetType.Name)
                                                                                              f.DialogResult = DialogResult.Cancel
                                                                                          End If
                                                                                      Next
                                                                                      Return String.Join(", ", names)
                                                                                  End Function))
        If Not r.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(30)) Then Return "(the program's thread does not answer)"
        Return CStr(ProgramFixture.Main.EndInvoke(r))
    End Function

    'A control or field of the program's form that is not public
    Friend Shared Function Member(o As Object, name As String) As Object
        Dim fl As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim pi As Reflection.PropertyInfo = o.GetType.GetProperty(name, fl)
        If pi IsNot Nothing Then Return pi.GetValue(o)
        Return o.GetType.GetField(name, fl).GetValue(o)
    End Function

    'Waits (up to a minute) until the program's work has made cond true
    Friend Shared Function WaitFor(cond As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 240
            If cond() Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return cond()
    End Function

    Private Function count(table As String, where As String) As Integer
        Return p.Run(Function() getRecordCountBySQL(table, where))
    End Function

    'First value of the query, run on the program's database
    Friend Shared Function Scalar(sql As String) As Object
        Using cn As New System.Data.SqlServerCe.SqlCeConnection(getDBConnectionString())
            cn.Open()
            Using cmd As New System.Data.SqlServerCe.SqlCeCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function sqlPath(folder As String) As String
        Return addSlash(folder).Replace("'", "''")
    End Function

    'The setup wizard of a new library (window.external.doNewUserSetupWizard): step 1 adds a folder,
    'which the wizard page lists without importing it yet; the 2x2 layout is chosen; the last step imports
    'the videos and ends the wizard
    <Fact>
    Public Sub SetupWizardAddsFoldersThenImportsThem()
        Dim d As String = p.NewFolder("Wizard")
        MakeVideo(d, "first.mp4")
        Dim before() As Object = p.Run(Function() New Object() {getFirstTimeUserParam(0), Settings.txtVidThumbCols.Value, Settings.txtVidThumbRows.Value})
        Try
            'a new library
            p.Run(Sub()
                      setFirstTimeUserParam(0, "1")
                      M.toggleMainPanel(True)
                  End Sub)
            Answering(p, Sub() M.doNewUserSetupWizard(1, 0), ChooseFolder(d))
            Assert.Equal(1, count("paths", "mtype = 0 AND path = '" & sqlPath(d) & "'"))
            Dim page As Func(Of String) = Function() File.ReadAllText(Path.Combine(p.Folder, "temp", "videolibrary.htm"))
            Assert.True(WaitFor(Function() page().Contains("smartwizard") AndAlso page().Contains(addSlash(d))))
            Assert.Equal(0, count("movies", "fullpath = '" & sqlPath(d) & "'"))
            Answering(p, Sub() M.doNewUserSetupWizard(5, 0))
            Assert.Equal("2", p.Run(Function() getConfigValueByParam("vidthumbcolumns")))
            Answering(p, Sub() M.doNewUserSetupWizard(3, 0))
            Assert.True(WaitFor(Function() count("movies", "filename = 'first.mp4' AND fullpath = '" & sqlPath(d) & "'") = 1))
            Assert.True(WaitFor(Function() p.Run(Function() getFirstTimeUserParam(0)) = "3"))
            Assert.True(WaitFor(Function() Not page().Contains("smartwizard")))
        Finally
            Answering(p, Sub()
                             Settings.txtVidThumbCols.Value = CDec(before(1))
                             Settings.txtVidThumbRows.Value = CDec(before(2))
                             setFirstTimeUserParam(0, CStr(before(0)))
                         End Sub)
        End Try
    End Sub

    'Add ▸ video folder: the folder browser picks the folder, the folder becomes a library path
    'in a category named after it and its videos are imported with their details
    <Fact>
    Public Sub AddVideoFolderImportsItsVideos()
        Dim d As String = p.NewFolder("Holiday")
        MakeVideo(d, "beach.mp4")
        MakeVideo(d, "pier.mp4")
        File.WriteAllText(Path.Combine(d, "notes.txt"), "not a video")
        Answering(p, Sub()
                         setFirstTimeUserParam(0, "3")
                         M.doAddNewMediaContent(mediaTypeEnum.movie)
                     End Sub, ChooseFolder(d))
        Dim cat As String = Path.GetFileName(d)
        Dim catid As Integer = p.Run(Function() getCategoryIdByName(cat, 0))
        Assert.True(catid > -1)
        Assert.Equal(1, count("paths", "mtype = 0 AND categoryid = " & catid & " AND path = '" & sqlPath(d) & "'"))
        Assert.Equal(2, count("movies", "fullpath = '" & sqlPath(d) & "' AND categoryid = " & catid))
        Assert.Equal("320 240 2", Scalar("SELECT width || ' ' || height || ' ' || length FROM movies WHERE filename = 'beach.mp4' AND fullpath = '" & sqlPath(d) & "'"))
        Assert.Contains("pier.mp4", File.ReadAllText(Path.Combine(p.Folder, "temp", "videolibrary.htm")))
    End Sub

    'Picture page Add ▸ image folder: the folder and its sub-folders' pictures are imported
    'into a new image category named after the folder
    <Fact>
    Public Sub AddImageFolderImportsItsPictures()
        Dim d As String = p.NewFolder("Garden")
        MakePicture(d, "rose.jpg")
        MakePicture(d, "tulip.jpg")
        Directory.CreateDirectory(Path.Combine(d, "pond"))
        MakePicture(Path.Combine(d, "pond"), "frog.jpg")
        File.WriteAllText(Path.Combine(d, "list.txt"), "not a picture")
        Answering(p, Sub() M.doAddNewMediaContent(mediaTypeEnum.picture), ChooseFolder(d))
        Dim catid As Integer = p.Run(Function() getCategoryIdByName(Path.GetFileName(d), 1))
        Assert.True(catid > -1)
        Assert.Equal(1, count("paths", "mtype = 1 AND categoryid = " & catid & " AND path = '" & sqlPath(d) & "'"))
        Assert.Equal(3, count("pictures", "categoryid = " & catid))
        Assert.Equal(1, count("pictures", "filename = 'frog.jpg' AND fullpath = '" & sqlPath(Path.Combine(d, "pond")) & "' AND rootpath = '" & sqlPath(d) & "'"))
    End Sub

    'An image category of two folders shows a tile for each; a click on a tile (the page's handler:
    'doValidateImageFolder, doSelectImageFolder, doNavigateImageFolder with the tile's data) shows that
    'folder's pictures
    <Fact>
    Public Sub FolderTileOpensItsPictures()
        Dim d As String = p.NewFolder("Tiles")
        For Each f As String In {"north", "south"}
            Directory.CreateDirectory(Path.Combine(d, f))
            MakePicture(Path.Combine(d, f), f & ".jpg")
        Next
        p.Run(Sub()
                  mediaType = mediaTypes.pictures
                  M.toggleMainPanel(False)
                  Dim cat As String = Settings.doCreateNewImageCategoryByFolder(Path.Combine(d, "north"), False, "", True)
                  Settings.doCreateNewImageCategoryByFolder(Path.Combine(d, "south"), False, cat, True)
                  M.doShowCategory(cat)
              End Sub)
        Assert.True(WaitFor(Function() ("" & p.Run(Function() M.WebBrowser2.Url?.ToString)).EndsWith("imagelibrary.htm")))
        ClickFolderTile(p, "south")
        Assert.True(WaitFor(Function() p.Run(Function() tblPictures IsNot Nothing AndAlso tblPictures.Exists(Function(t) t.filename = "south.jpg"))))
        Assert.DoesNotContain(p.Run(Function() tblPictures.ToList), Function(t) t.filename = "north.jpg")
    End Sub

    'Clicks the tile of the picture folder named folder on the category page, as the page's script does
    Friend Shared Sub ClickFolderTile(p As ProgramFixture, folder As String)
        Dim tile As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(File.ReadAllText(Path.Combine(p.Folder, "temp", "imagelibrary.htm")),
            "data-fid='([^']*" & folder & "_td)' data-position='(\d+)' data-multi='(\d+)' data-root='(\d+)' data-page='(\d+)'")
        Assert.True(tile.Success)
        Dim v As Func(Of Integer, Integer) = Function(i) CInt(tile.Groups(i).Value)
        p.Run(Sub()
                  M.doValidateImageFolder(tile.Groups(1).Value, v(2))
                  M.doSelectImageFolder(v(2))
                  M.doNavigateImageFolder(v(2), v(3), tile.Groups(1).Value, v(4), v(5))
              End Sub)
    End Sub

    'Library page, Add ▸ video files (nav 40): the files chosen in the open-file dialog are moved
    'into the library folder chosen in the folder browser and imported
    <Fact>
    Public Sub ImportChosenVideoFilesIntoALibraryFolder()
        Dim src As String = p.NewFolder("Downloads")
        Dim a As String = MakeVideo(src, "clip one.mp4")
        Dim b As String = MakeVideo(src, "clip two.mp4")
        Dim target As String = p.NewFolder("Clips")
        Answering(p, Sub()
                         M.toggleMainPanel(True)
                         M.doGenerateVideoCategoryPage()
                         M.doMovieNavigate(40)
                     End Sub, ChooseFiles(CType(Member(M, "OFDSelectMedia"), FileDialog), a, b), ChooseFolder(target))
        Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(target) & "'") = 2))
        Assert.False(File.Exists(a))
        Assert.True(File.Exists(Path.Combine(target, "clip two.mp4")))
        Assert.Equal(1, count("paths", "mtype = 0 AND path = '" & sqlPath(target) & "'"))
    End Sub

    'Refresh (doRefreshMediaContent, nav 7): new files in a library folder are imported and,
    'with "check for deleted videos" on, rows of files gone from disk are removed
    <Fact>
    Public Sub RefreshImportsNewAndDropsDeletedVideos()
        Dim d As String = p.NewFolder("Series")
        Dim a As String = MakeVideo(d, "ep1.mp4")
        MakeVideo(d, "ep2.mp4")
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(d, "", False, False, True)))
        Answering(p, Sub() M.doRefreshMediaContent(0))
        Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(d) & "'") = 2))
        File.Delete(a)
        MakeVideo(d, "ep3.mp4")
        Dim before As Boolean = p.Run(Function() Settings.chkAlwaysCheckForDeletedMovies.Checked)
        Try
            Answering(p, Sub()
                             Settings.chkAlwaysCheckForDeletedMovies.Checked = True
                             M.doRefreshMediaContent(0)
                         End Sub)
            Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(d) & "' AND filename = 'ep3.mp4'") = 1))
            Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(d) & "' AND filename = 'ep1.mp4'") = 0))
            Assert.Equal(2, count("movies", "fullpath = '" & sqlPath(d) & "'"))
        Finally
            Answering(p, Sub() Settings.chkAlwaysCheckForDeletedMovies.Checked = before)
        End Try
    End Sub

    'Folders and categories: a video category renamed in the category page
    '(window.external.doEZFPEditableUpdate), a folder removed from the library (files stay on disk), an
    'image folder pinned to quick access from its picture page (doFolderCommand 2) and listed in the
    'quick-access menu
    <Fact>
    Public Sub ManageFoldersCategoriesAndQuickAccess()
        Dim d As String = p.NewFolder("Cartoons")
        MakeVideo(d, "toon.mp4")
        Dim cat As String = Path.GetFileName(d)
        Dim renamed As String = "Renamed " & cat.Substring(cat.Length - 6)
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(d, "", False, False, True)))
        Answering(p, Sub()
                         M.toggleMainPanel(True)
                         M.doGenerateVideoCategoryPage()
                         Dim idx As Integer = gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Keys.ToList.IndexOf(cat)
                         M.doEZFPEditableUpdate(idx + 1, idx, "cn" & (idx + 1), 0, renamed)
                     End Sub)
        Dim catid As Integer = p.Run(Function() getCategoryIdByName(renamed, 0))
        Assert.True(catid > -1)
        Assert.Equal(-1, p.Run(Function() getCategoryIdByName(cat, 0)))
        Assert.Equal(1, count("paths", "mtype = 0 AND categoryid = " & catid & " AND path = '" & sqlPath(d) & "'"))
        Assert.True(p.Run(Function() gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.ContainsKey(renamed)))

        Dim yes As Reply = Answer(Of frmEZFPMessageBox)(Sub(f) f.DialogResult = DialogResult.Yes)
        Assert.True(Answered(p, Function() Settings.deleteMoviePath(d, renamed, False), yes, yes))
        Assert.Equal(0, count("paths", "mtype = 0 AND path = '" & sqlPath(d) & "'"))
        Assert.Equal(0, count("movies", "fullpath = '" & sqlPath(d) & "'"))
        Assert.True(File.Exists(Path.Combine(d, "toon.mp4")))

        Dim pics As String = p.NewFolder("Pinned")
        MakePicture(pics, "a.jpg")
        Try
            Answering(p, Sub()
                             M.toggleMainPanel(False)
                             M.doAddNewMediaContent(mediaTypeEnum.picture)
                             getImagesBySQLMain(0, 0, 0, "SELECT * FROM pictures WHERE fullpath = {0}", addSlash(pics))
                             M.doFolderCommand(2)
                             M.doBuildQAMenu()
                         End Sub, ChooseFolder(pics))
            Assert.Equal(1, count("qa_imagefolders", "path = '" & sqlPath(pics) & "'"))
            Assert.True(p.Run(Function() M.QA_CustomizableContextMenuStrip.Items.Cast(Of ToolStripItem).Any(Function(i) i.Text = addSlash(pics))))
        Finally
            Answering(p, Sub() M.toggleMainPanel(True))
        End Try
    End Sub

    'A folder removed from the library takes only its own rows: a folder of the same category whose
    'name has another character where the removed one has "_" keeps its videos and its library path
    <Fact>
    Public Sub RemovingAFolderKeepsASiblingOfLikeName()
        Dim d As String = p.NewFolder("Reel_")
        Dim sib As String = Path.Combine(Path.GetDirectoryName(d), Path.GetFileName(d).Replace("Reel_", "ReelX"))
        Directory.CreateDirectory(sib)
        MakeVideo(d, "one.mp4")
        MakeVideo(sib, "two.mp4")
        Dim cat As String = Path.GetFileName(d)
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(d, "", False, False, True)))
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(sib, cat, False, False, True)))
        Answering(p, Sub() M.doRefreshMediaContent(0))
        Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(d) & "'") = 1 AndAlso count("movies", "fullpath = '" & sqlPath(sib) & "'") = 1))
        Dim yes As Reply = Answer(Of frmEZFPMessageBox)(Sub(f) f.DialogResult = DialogResult.Yes)
        Assert.True(Answered(p, Function() Settings.deleteMoviePath(d, cat, False), yes))
        Assert.Equal(0, count("movies", "fullpath = '" & sqlPath(d) & "'"))
        Assert.Equal(1, count("movies", "fullpath = '" & sqlPath(sib) & "'"))
        Assert.Equal(1, count("paths", "mtype = 0 AND path = '" & sqlPath(sib) & "'"))
    End Sub

    'A library folder renamed on its tile of the folder page (window.external.doEZFPEditableUpdate) is
    'renamed on disk, its videos (its sub-folder's too) and its library path follow and the page shows the new
    'name; a name already taken is refused; a picture folder renamed on its tile likewise
    <Fact>
    Public Sub RenameAFolderOnItsTile()
        Dim a As String = p.NewFolder("Alpha"), b As String = p.NewFolder("Beta")
        MakeVideo(a, "a.mp4")
        MakeVideo(Directory.CreateDirectory(Path.Combine(a, "sub")).FullName, "s.mp4")
        MakeVideo(b, "b.mp4")
        Dim cat As String = Path.GetFileName(a)
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(a, "", False, False, True) AndAlso Settings.doAddMoviePath(b, cat, False, False, True)))
        Answering(p, Sub() M.doRefreshMediaContent(0))
        Assert.True(WaitFor(Function() count("movies", "fullpath = '" & sqlPath(a) & "' OR fullpath = '" & sqlPath(Path.Combine(a, "sub")) & "'") = 2))
        p.Run(Sub()
                  mediaType = mediaTypes.movies
                  M.toggleMainPanel(True)
                  M.doShowVideoByCategory(-1, cat)
              End Sub)
        Assert.True(WaitFor(Function() p.Run(Function() iVideoPage = 1 AndAlso l_videoFolderInfo.totalFolders.Count = 2)))
        Dim tile As Integer = p.Run(Function() l_videoFolderInfo.totalFolders.IndexOf(addSlash(a)))
        'the sub-folder's video has its thumbnail in the cache database, keyed by its own folder
        Dim subID As String = CStr(Scalar("SELECT ID FROM movies WHERE filename = 's.mp4' AND fullpath = '" & sqlPath(Path.Combine(a, "sub")) & "'"))
        Dim hasThumb As Func(Of String, Boolean) = Function(folder) p.Run(Function() g_VideoThumbnailTools.getMyThumbnailObject(addSlash(folder) & "s.mp4", subID).exists)
        Assert.True(WaitFor(Function() hasThumb(Path.Combine(a, "sub"))))
        Dim said As String = ""
        Answering(p, Sub() M.doEZFPEditableUpdate(tile, 0, "x", 0, Path.GetFileName(b)), Answer(Of frmEZFPMessageBox)(Sub(f)
                                                                                                                        said = f.lblMessage.Text
                                                                                                                        f.DialogResult = DialogResult.OK
                                                                                                                    End Sub))
        Assert.Equal(addSlash(b) & " already exists", said)
        Dim renamed As String = a & " two"
        Answering(p, Sub() M.doEZFPEditableUpdate(tile, 0, "x", 0, Path.GetFileName(renamed)))
        Assert.True(File.Exists(Path.Combine(renamed, "a.mp4")) AndAlso Not Directory.Exists(a))
        Assert.Equal(1, count("movies", "filename = 'a.mp4' AND fullpath = '" & sqlPath(renamed) & "'"))
        Assert.Equal(1, count("movies", "filename = 's.mp4' AND fullpath = '" & sqlPath(Path.Combine(renamed, "sub")) & "'"))
        Assert.True(hasThumb(Path.Combine(renamed, "sub")))
        Assert.Equal(1, count("paths", "mtype = 0 AND path = '" & sqlPath(renamed) & "'"))
        Assert.Contains(Path.GetFileName(renamed), File.ReadAllText(Path.Combine(p.Folder, "temp", "videolibrary.htm")))

        Dim g As String = p.NewFolder("Gamma")
        MakePicture(g, "g.jpg")
        MakePicture(Directory.CreateDirectory(Path.Combine(g, "pond")).FullName, "frog.jpg")
        p.Run(Sub()
                  mediaType = mediaTypes.pictures
                  M.toggleMainPanel(False)
                  M.doShowCategory(Settings.doCreateNewImageCategoryByFolder(g, False, "", True))
              End Sub)
        Assert.True(WaitFor(Function() p.Run(Function() iImagePage = 1 AndAlso l_pictureFolderInfo.totalFolders.Count = 2)))
        tile = p.Run(Function() l_pictureFolderInfo.totalFolders.IndexOf(EZFP_ROOT_FOLDER & addSlash(g)))
        renamed = g & " two"
        Answering(p, Sub() M.doEZFPEditableUpdate(tile, 0, "x", 0, Path.GetFileName(renamed)))
        Assert.Equal(1, count("pictures", "filename = 'frog.jpg' AND fullpath = '" & sqlPath(Path.Combine(renamed, "pond")) & "'"))
        Assert.True(WaitFor(Function() File.ReadAllText(Path.Combine(p.Folder, "temp", "imagelibrary.htm")).Contains(Path.GetFileName(renamed))))
    End Sub

    'Adding a folder that is already in the library is refused with a message and adds nothing
    <Fact>
    Public Sub AddingALibraryFolderTwiceIsRefused()
        Dim d As String = p.NewFolder("Twice")
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(d, "", False, False, True)))
        Assert.False(Answered(p, Function() Settings.doAddMoviePath(d, ""), Answer(Of frmEZFPMessageBox)(Sub(f) f.DialogResult = DialogResult.OK)))
        Assert.Equal(1, count("paths", "path = '" & sqlPath(d) & "'"))
    End Sub

    'A web site on this machine (127.0.0.1, a free port) serving the given files by name until disposed
    Friend Class LocalSite
        Implements IDisposable
        Public ReadOnly Url As String
        Private ReadOnly listener As New Net.HttpListener
        Private ReadOnly files As Dictionary(Of String, Byte())

        Public Sub New(files As Dictionary(Of String, Byte()))
            Me.files = files
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Url = "http://127.0.0.1:" & port & "/"
            listener.Prefixes.Add(Url)
            listener.Start()
            server = New Threading.Thread(AddressOf serve) With {.IsBackground = True}
            server.Start()
        End Sub

        Private ReadOnly server As Threading.Thread
        Private stopping As Boolean

        'Mono's GetContext is not woken by Close: wait for each request in short steps until disposed
        Private Sub serve()
            While Not stopping
                Try
                    Dim ar As IAsyncResult = listener.BeginGetContext(Nothing, Nothing)
                    While Not ar.AsyncWaitHandle.WaitOne(200)
                        If stopping Then Exit Sub
                    End While
                    Dim c As Net.HttpListenerContext = listener.EndGetContext(ar)
                    Dim name As String = c.Request.Url.AbsolutePath.TrimStart("/"c)
                    If files.ContainsKey(name) Then
                        c.Response.ContentType = If(name.EndsWith(".htm"), "text/html", If(name.EndsWith(".jpg"), "image/jpeg", "video/mp4"))
                        c.Response.ContentLength64 = files(name).Length
                        If c.Request.HttpMethod <> "HEAD" Then c.Response.OutputStream.Write(files(name), 0, files(name).Length)
                    Else
                        c.Response.StatusCode = 404
                    End If
                    c.Response.Close()
                Catch ex As Exception
                End Try
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            stopping = True
            server.Join(5000)
            listener.Close()
        End Sub
    End Class

    'The EazyFlixPix browser (toolbar Browser, doViewEazyFlixPixBrowser) lists the video and the
    'picture a page links to; both are downloaded into the folder chosen and added to the library
    <Fact>
    Public Sub BrowserDownloadsPageContentIntoTheLibrary()
        Dim src As String = p.NewFolder("Site")
        Dim d As String = p.NewFolder("FromWeb")
        Dim pageFiles As New Dictionary(Of String, Byte()) From {
            {"page.htm", System.Text.Encoding.UTF8.GetBytes("<html><body><a href='clip.mp4'>clip</a> <img src='pic.jpg'> <a href='about.htm'>about</a></body></html>")},
            {"clip.mp4", File.ReadAllBytes(MakeVideo(src, "clip.mp4"))},
            {"pic.jpg", File.ReadAllBytes(MakePicture(src, "pic.jpg"))}}
        Assert.True(Answered(p, Function() Settings.doAddMoviePath(d, "", False, False, True)))
        Using site As New LocalSite(pageFiles)
            Dim b As frmInternetContentBrowser = Answered(p, Function()
                                                                 M.doViewEazyFlixPixBrowser()
                                                                 Return MyMediaViewer.My.MyProject.Forms.frmInternetContentBrowser
                                                             End Function)
            Try
                Dim content As ListView = CType(Member(b, "lstvContent"), ListView)
                Answering(p, Sub()
                                 CType(Member(b, "txtURL"), Control).Text = site.Url & "page.htm"
                                 CType(Member(b, "cbGo"), Button).PerformClick()
                             End Sub)
                Assert.True(WaitFor(Function() p.Run(Function() content.Items.Count) = 2))
                Assert.Equal("clip.mp4 video|pic.jpg image", p.Run(Function() String.Join("|", content.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))))
                Answering(p, Sub()
                                 For Each i As ListViewItem In content.Items
                                     i.Checked = True
                                 Next
                                 CType(Member(b, "cbDownload"), Button).PerformClick()
                             End Sub, ChooseFolder(d))
                Assert.True(WaitFor(Function() count("movies", "filename = 'clip.mp4' AND fullpath = '" & sqlPath(d) & "'") = 1))
                Assert.True(WaitFor(Function() count("pictures", "filename = 'pic.jpg' AND fullpath = '" & sqlPath(d) & "'") = 1))
                Assert.Equal(pageFiles("clip.mp4").Length, CInt(New FileInfo(Path.Combine(d, "clip.mp4")).Length))
            Finally
                Answering(p, Sub() b.Close())
            End Try
        End Using
    End Sub

    'The content types of downloads: a download's content type names its file's extension, and the
    'table's other direction gives an extension its content type (a .jpg or .jpeg picture image/jpeg)
    <Fact>
    Public Sub DownloadContentTypesAndExtensions()
        Assert.Equal(".jpg", p.Run(Function() getFileExtensionByContentType("image/jpeg")))
        Assert.Equal(".java", p.Run(Function() getFileExtensionByContentType("text/x-java-source")))
        Dim populate As Reflection.MethodInfo = GetType(module1).GetMethod("doPopulateMimeTypes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Try
            Assert.Equal({"image/jpeg", "image/jpeg", "application/atom+xml", "application/rss+xml", "application/xml"},
                         p.Run(Function()
                                   populate.Invoke(Nothing, {False})
                                   Return {".jpg", ".jpeg", ".atom", ".rss", ".xml"}.Select(Function(x) If(g_mimeTypes.ContainsKey(x), g_mimeTypes(x), "")).ToArray
                               End Function))
        Finally
            'downloads fill the table in their own direction again on first use
            p.Run(Sub() g_mimeTypes.Clear())
        End Try
    End Sub

    'Folder browser: Add ▸ video folder in frmFolderBrowser: the folder picked in the tree
    '(ExpTree) is the selection, "New folder" makes a sub-folder there (named in an input box) and
    'selects it, and OK adds that folder to the library
    <Fact>
    Public Sub FolderBrowserTreePicksAndMakesAFolder()
        Dim parent As String = p.NewFolder("Movies")
        Dim picked As String = Nothing
        Dim made As String = Nothing
        Answering(p, Sub()
                         setFirstTimeUserParam(0, "3")
                         M.doAddNewMediaContent(mediaTypeEnum.movie)
                     End Sub,
                  Answer(Of frmFolderBrowser)(Sub(f)
                                                  CType(Member(f, "ExpTree1"), ExpTreeLib.ExpTree).ExpandANode(ExpTreeLib.CShItem.GetCShItem(parent))
                                                  picked = f.txtSelectedFolder.Text
                                                  CType(Member(f, "cbNewFolder"), Button).PerformClick()
                                                  made = f.txtSelectedFolder.Text
                                                  f.DialogResult = DialogResult.OK
                                              End Sub),
                  Answer(Of frmEZFPMessageBox)(Sub(f)
                                                   CType(Member(f, "txtInput"), Control).Text = "Trailers"
                                                   f.DialogResult = DialogResult.OK
                                               End Sub))
        Assert.Equal(parent, picked)
        Assert.True(Directory.Exists(Path.Combine(parent, "Trailers")))
        Assert.Equal(Path.Combine(parent, "Trailers"), made.Replace("\", "/"))
        Assert.Equal(1, count("paths", "mtype = 0 AND path = '" & sqlPath(made) & "'"))
    End Sub
End Class
