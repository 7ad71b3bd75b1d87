Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Quick search and filter panels, the advanced search dialog with saved and recent
'searches, search and browse by tag and tag category
<Collection("Program")>
Public Class SearchTests
    Implements IDisposable

    Private ReadOnly p As ProgramFixture
    Private ReadOnly savedMediaType As Integer
    Private ReadOnly savedQuickSearchMode As String
    Public Sub New(p As ProgramFixture)
        Me.p = p
        savedMediaType = p.Run(Function() mediaType)
        savedQuickSearchMode = p.Run(Function() ezfpQuickSearchModeVideos)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndTest(p, savedMediaType)
        p.Run(Sub() ezfpQuickSearchModeVideos = savedQuickSearchMode)
    End Sub

    'After a test: what it started on the program's thread has ended, no video search (a folder
    'shown is one) stays in force for the tests that follow, the media type is back
    Friend Shared Sub EndTest(p As ProgramFixture, savedMediaType As Integer)
        Settle()
        p.Run(Sub()
                  mediaType = 0
                  clearSearchFilters(True)
                  mediaType = savedMediaType
              End Sub)
    End Sub

    Private Shared ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'The search dialog (VideoSearch's default instance on the program's thread)
    Friend Shared ReadOnly Property Search As VideoSearch
        Get
            Return MyMediaViewer.My.MyProject.Forms.VideoSearch
        End Get
    End Property

    'A word no other test's media has in its name or tags
    Friend Shared Function Word(prefix As String) As String
        Return prefix & Guid.NewGuid.ToString("N").Substring(0, 6)
    End Function

    'A 1 s video made by ffmpeg
    Friend Shared Sub MakeVideo(folder As String, name As String)
        Dim psi As New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=duration=1:size=160x120:rate=10 -pix_fmt yuv420p """ & Path.Combine(folder, name) & """") With {.UseShellExecute = False}
        Using pr As Process = Process.Start(psi)
            pr.WaitForExit()
        End Using
    End Sub

    Friend Shared Sub MakePicture(folder As String, name As String)
        Using b As New Bitmap(40, 30)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.Olive)
            End Using
            Using fs As New FileStream(Path.Combine(folder, name), FileMode.Create)
                b.Save(fs, Imaging.ImageFormat.Jpeg)
            End Using
        End Using
    End Sub

    'Videos made in a new folder, imported as a folder dropped on the video page is
    '(frmMain.doImportVideoFolders) in a library past its setup wizard
    Friend Shared Function ImportVideos(p As ProgramFixture, name As String, ParamArray files() As String) As String
        Dim d As String = p.NewFolder(name)
        For Each f As String In files
            MakeVideo(d, f)
        Next
        p.Run(Sub()
                  setFirstTimeUserParam(0, "3")
                  Dim al As New Microsoft.VisualBasic.Collection
                  If MyMediaViewer.My.MyProject.Forms.frmSettings.doAddMoviePath(d, "", False, False, True) Then al.Add(d, d)
                  doVideoFoldersUpdated(True, False, "", al, False)
              End Sub)
        Return addSlash(d)
    End Function

    'File names of the video list shown
    Friend Shared Function ShownVideos(p As ProgramFixture) As List(Of String)
        Return p.Run(Function() g_videoGridRows.Values.Select(Function(v) CStr(v.fileName)).OrderBy(Function(s) s).ToList)
    End Function

    'The videos of a folder shown (the page's "show videos in this folder", a path search), those
    'named selected as the grid selects rows
    Friend Shared Sub ShowAndSelect(p As ProgramFixture, folder As String, ParamArray names() As String)
        p.Run(Sub()
                  mediaType = 0
                  M.doShowVideoByPath(0, 0, folder)
                  For Each kvp In g_videoGridRows.ToList
                      If names.Contains(CStr(kvp.Value.fileName)) Then M.videogrid_doGridItemSelectionEvent(kvp.Key)
                  Next
              End Sub)
    End Sub

    'Runs action on the program's thread, answering each dialog of type T it shows: a timer of the
    'program's thread (it ticks in the dialog's modal loop) hands the open dialog to answerIt, once
    'for each showing
    Friend Shared Sub Answer(Of T As Form)(p As ProgramFixture, answerIt As Action(Of T), action As Action)
        p.Run(Sub()
                  Dim tm As New Timer With {.Interval = 200}
                  'the dialog answered, until it hides (the program shows the same instance again)
                  Dim answered As Form = Nothing
                  Dim hidden As EventHandler = Sub(s, e) If Not CType(s, Form).Visible Then answered = Nothing
                  AddHandler tm.Tick, Sub()
                                          If answered IsNot Nothing AndAlso answered.Visible Then Exit Sub
                                          For Each f As Form In Application.OpenForms
                                              If TypeOf f Is T AndAlso f.Visible Then
                                                  answered = f
                                                  RemoveHandler f.VisibleChanged, hidden
                                                  AddHandler f.VisibleChanged, hidden
                                                  answerIt(CType(f, T))
                                                  Exit Sub
                                              End If
                                          Next
                                      End Sub
                  tm.Start()
                  Try
                      action()
                  Finally
                      tm.Stop()
                      tm.Dispose()
                      For Each f As Form In Application.OpenForms
                          RemoveHandler f.VisibleChanged, hidden
                      Next
                  End Try
              End Sub)
    End Sub

    'Tags typed into the "New..." prompt of the tag menu, for the videos selected
    Friend Shared Sub TagSelected(p As ProgramFixture, tags As String)
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                            b.txtInput.Text = tags
                                            b.DialogResult = DialogResult.OK
                                        End Sub, Sub() M.doAddNewTagToMedia(0))
    End Sub

    'True when the program's thread is in its own message loop: a page the program builds waits for
    'the browser in a DoEvents loop (frmMain.doGenerateVideoPage), and what runs on the thread
    'meanwhile (the next test, the fixture's end, whose quit message the loop would take) runs
    'inside that loop
    Private Shared Function idle() As Boolean
        Return Not CBool(M.Invoke(Function() New StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "DoEvents")))
    End Function

    'Waits (at most 20 s) until the program's thread is in its own message loop twice in a row, so
    'that work a test started in the background (a search, a page) has ended
    Friend Shared Sub Settle()
        Dim until As Date = Now.AddSeconds(20)
        Dim n As Integer = 0
        While n < 2 AndAlso Now < until
            n = If(idle(), n + 1, 0)
            Threading.Thread.Sleep(250)
        End While
    End Sub

    'Waits until cond holds and the program's thread is in its own message loop
    Friend Shared Function WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            If cond() AndAlso idle() Then Return True
            Threading.Thread.Sleep(200)
        Loop While Now < until
        Return cond()
    End Function

    'The header's quick search box finds the videos whose names hold the text, and the search
    'becomes the newest recent search
    <Fact>
    Public Sub QuickSearchShowsMatchingVideosAndBecomesARecentSearch()
        Dim w As String = Word("walrus")
        ImportVideos(p, "quick", w & "_one.mp4", "pelican_" & Word("") & ".mp4")
        p.Run(Sub()
                  mediaType = 0
                  ezfpQuickSearchModeVideos = "1"
                  M.doQuickSearch(w)
              End Sub)
        Assert.True(WaitFor(Function() ShownVideos(p).SequenceEqual({w & "_one.mp4"})))
        Dim newest As String = p.Run(Function() ezfp_VideoSearchHistoryCollection(ezfp_VideoSearchHistoryCollection.Count - 1).name)
        Assert.Contains(w, newest)
    End Sub

    'A filter panel of the video page narrows the list shown; clearing it shows the list again
    <Fact>
    Public Sub VideoFilterPanelNarrowsAndClearRestores()
        Dim w As String = Word("heron")
        Dim d As String = ImportVideos(p, "filter", w & "_a.mp4", w & "_b.mp4")
        p.Run(Sub()
                  mediaType = 0
                  M.doShowVideoByPath(0, 0, d)
                  M.setVideoFilterValue("ezfp-filter-filename", "_b")
              End Sub)
        Assert.Equal({w & "_b.mp4"}, ShownVideos(p))
        p.Run(Sub() M.doClearVideoFilters(1))
        Assert.Equal({w & "_a.mp4", w & "_b.mp4"}, ShownVideos(p))
    End Sub

    'The search dialog (openSearch) with a tag to find, then the search saved under a name and
    'run again from the saved searches after the search was cleared; the tag's "_" is taken as it stands,
    'so the other video, whose tag has "x" in its place, is not found
    <Fact>
    Public Sub AdvancedSearchByTagIsSavedAndRunAgain()
        Dim w As String = Word("otter")
        Dim d As String = ImportVideos(p, "advanced", w & "_tagged.mp4", w & "_plain.mp4")
        ShowAndSelect(p, d, w & "_tagged.mp4")
        TagSelected(p, w & "_tag")
        ShowAndSelect(p, d, w & "_plain.mp4")
        TagSelected(p, w & "xtag")
        p.Run(Sub()
                  M.openSearch()
                  Search.cmboKeyword.Text = ""
                  Search.txtAddNewTag.Text = w & "_tag"
                  Search.cbAddNewTag.PerformClick()
                  Search.rbSearchCriteria1.Checked = True
                  Search.cbSearch.PerformClick()
              End Sub)
        Assert.Equal({w & "_tagged.mp4"}, ShownVideos(p))
        Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                            b.txtInput.Text = w & " search"
                                            b.DialogResult = DialogResult.OK
                                        End Sub, Sub()
                                                     M.doMovieNavigate(11)
                                                     'the navigation runs on the timer's next tick
                                                     Dim until As Date = Now.AddSeconds(20)
                                                     While M.tmrNavMovies.Enabled AndAlso Now < until
                                                         Application.DoEvents()
                                                     End While
                                                 End Sub)
        Assert.True(p.Run(Function() getRecordCountBySQL("searchcriteria", "movie = '{EZFPSEARCHVIDS}' AND category = '" & w & " search'")) > 0)
        p.Run(Sub() M.doShowVideoByPath(0, 0, d))
        Assert.Equal(2, ShownVideos(p).Count)
        p.Run(Sub() M.doMovieNavigate(12, w & " search"))
        Assert.True(WaitFor(Function() ShownVideos(p).SequenceEqual({w & "_tagged.mp4"})))
    End Sub

    'The header's tag menu opens a tag category page; its tile picked, "show all videos" of the
    'tag lists the videos tagged with it
    <Fact>
    Public Sub TagCategoryPageListsTagAndShowsItsVideos()
        Dim w As String = Word("ibis")
        Dim d As String = ImportVideos(p, "bytag", w & "_x.mp4", w & "_y.mp4")
        ShowAndSelect(p, d, w & "_y.mp4")
        TagSelected(p, w & "tag")
        Dim uncat As Integer = p.Run(Function() getTagCategoryIdxByName(EZFP_UNCATEGORIZED_TAGS))
        p.Run(Sub() M.doShowTagCategory(uncat, 0))
        Assert.True(WaitFor(Function() File.ReadAllText(Path.Combine(p.Folder, "temp", "videolibrary.htm")).Contains(w & "tag")))
        Dim tile As Integer = p.Run(Function() Enumerable.Range(1, g_VideoTagCategory.Count).First(Function(i) CStr(g_VideoTagCategory(i)) = w & "tag"))
        p.Run(Sub()
                  M.doSelectVideoTagCategory(uncat, tile, False, True)
                  M.doShowAllVideosByTag(uncat)
              End Sub)
        Assert.Equal({w & "_y.mp4"}, ShownVideos(p))
    End Sub
    'A word after "-" in the quick search is one the names found must not hold
    <Fact>
    Public Sub QuickSearchLeavesOutMinusWords()
        Dim w As String = Word("gecko")
        ImportVideos(p, "minus", w & "_red.mp4", w & "_blue.mp4")
        p.Run(Sub()
                  mediaType = 0
                  ezfpQuickSearchModeVideos = "1"
                  M.doQuickSearch(w & " -blue")
              End Sub)
        Assert.True(WaitFor(Function() ShownVideos(p).SequenceEqual({w & "_red.mp4"})))
    End Sub

    'Quick search in tag mode ("3") finds the videos tagged with the words, not those named after them
    <Fact>
    Public Sub QuickSearchInTagModeFindsTaggedVideos()
        Dim w As String = Word("moth")
        Dim d As String = ImportVideos(p, "tagmode", w & "_named.mp4", "plain_" & Word("") & ".mp4")
        Dim plain As String = ShownVideos(p).First(Function(n) n.StartsWith("plain_"))
        ShowAndSelect(p, d, plain)
        TagSelected(p, w)
        p.Run(Sub()
                  mediaType = 0
                  ezfpQuickSearchModeVideos = "3"
                  M.doQuickSearch(w)
              End Sub)
        Assert.True(WaitFor(Function() ShownVideos(p).SequenceEqual({plain})))
    End Sub

    'In the search dialog "all of these tags" needs every tag, "any of these tags" one of them
    <Fact>
    Public Sub AllTagsNeedsEveryTagAnyTagsOne()
        Dim w As String = Word("wren")
        Dim d As String = ImportVideos(p, "alltags", w & "_both.mp4", w & "_one.mp4")
        ShowAndSelect(p, d, w & "_both.mp4", w & "_one.mp4")
        TagSelected(p, w & "x")
        ShowAndSelect(p, d, w & "_both.mp4")
        TagSelected(p, w & "y")
        For Each all As Boolean In {True, False}
            p.Run(Sub()
                      M.openSearch()
                      Search.cmboKeyword.Text = ""
                      Search.txtAddNewTag.Text = w & "x;" & w & "y"
                      Search.cbAddNewTag.PerformClick()
                      If all Then Search.rbSearchCriteria2.Checked = True Else Search.rbSearchCriteria1.Checked = True
                      Search.cbSearch.PerformClick()
                  End Sub)
            Assert.Equal(If(all, {w & "_both.mp4"}, {w & "_both.mp4", w & "_one.mp4"}), ShownVideos(p))
            p.Run(Sub() clearSearchFilters(True))
        Next
    End Sub

    'In the search dialog a tag marked "exclude" keeps its mark after a "NONE of these tags" search,
    'so the next search still leaves it out
    <Fact>
    Public Sub NoneOfTheseTagsSearchKeepsTheExcludeMark()
        Dim w As String = Word("newt")
        ImportVideos(p, "nonetags", w & "_a.mp4")
        Dim marked As String = p.Run(Function()
                                         mediaType = 0
                                         M.openSearch()
                                         Search.cmboKeyword.Text = ""
                                         Search.txtAddNewTag.Text = w & "x"
                                         Search.cbAddNewTag.PerformClick()
                                         Dim keys As List(Of String) = g_movieSearchKeywords.Keys.ToList
                                         keys.Sort()
                                         'as a click on the tag in the dialog's page marks it
                                         doGlobalflagKeyword(globalFlagType.movieAddKeywrd, keys.FindIndex(Function(k) k.Contains(w)))
                                         Search.rbSearchCriteria3.Checked = True
                                         Search.cbSearch.PerformClick()
                                         Return g_movieSearchKeywords.Values.Single(Function(v) v.Contains(w))
                                     End Function)
        p.Run(Sub() clearSearchFilters(True))
        Assert.Equal(w & "x" & EZFP_EXCLUDE_TAG, marked)
    End Sub

    'A saved search keeps the values its query takes as parameters (here the file type of the dialog)
    <Fact>
    Public Sub SavedSearchKeepsItsQueryParameters()
        Dim w As String = Word("vole")
        Dim d As String = ImportVideos(p, "savedtype", w & "_a.mp4", w & "_b.mkv")
        p.Run(Sub()
                  M.doShowVideoByPath(0, 0, d)
                  M.openSearch()
                  Search.cmboKeyword.Text = w
                  Search.chkKeyFilter1.Checked = True
                  Search.chkKeyFilter2.Checked = False
                  Search.chkMovieType.Checked = True
                  Search.cmbMovieType.Text = "mkv"
                  Search.cbSearch.PerformClick()
              End Sub)
        Assert.Equal({w & "_b.mkv"}, ShownVideos(p))
        p.Run(Sub()
                  saveSearchCriteria(w & " mkv", True)
                  clearSearchFilters(True)
                  M.doShowVideoByPath(0, 0, d)
              End Sub)
        Assert.Equal(2, ShownVideos(p).Count)
        p.Run(Sub() M.doMovieSavedSearch(w & " mkv"))
        Assert.Equal({w & "_b.mkv"}, ShownVideos(p))

        'a second saved search; renaming the first to its name in the saved searches window is refused
        'and both are kept as saved, a rename to a new name keeps the search and its dialog settings
        p.Run(Sub() saveSearchCriteria(w & " other", True))
        Dim said As New List(Of String)
        'the saved searches window (initMe shows it) with the search picked and Rename clicked, the new
        'name typed in the prompt, then closed
        Dim rename As Action(Of String) = Sub(newName)
                                              Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                                                  said.Add(b.lblMessage.Text)
                                                                                  b.txtInput.Text = newName
                                                                                  b.DialogResult = DialogResult.OK
                                                                              End Sub,
                                                                           Sub() Answer(Of frmEZFPEditSettings)(p, Sub(f)
                                                                                                                       f.lstSearches.SelectedIndex = f.lstSearches.Items.IndexOf(w & " mkv")
                                                                                                                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.cbRename, New Object() {EventArgs.Empty})
                                                                                                                       f.Close()
                                                                                                                   End Sub, Sub() MyMediaViewer.My.MyProject.Forms.frmEZFPEditSettings.initMe(2)))
                                          End Sub
        Dim rowsOf As Func(Of String, Integer) = Function(name) p.Run(Function() getRecordCountBySQL("searchcriteria", "movie = '{EZFPSEARCHVIDS}' AND category = '" & name & "'"))
        Dim rows() As Integer = {rowsOf(w & " mkv"), rowsOf(w & " other")}
        Dim settingsID As Integer = p.Run(Function() getSearchSettingsID("{EZFPSEARCHVIDS}", w & " mkv"))
        Assert.True(settingsID > 0)
        rename(w & " other")
        Assert.Equal(2, said.Count)
        Assert.Contains("already exists", said(1))
        Assert.Equal(rows, {rowsOf(w & " mkv"), rowsOf(w & " other")})
        Assert.True(p.Run(Function() getSearchSettingsID("{EZFPSEARCHVIDS}", w & " other")) > 0)
        p.Run(Sub() M.doMovieSavedSearch(w & " mkv"))
        Assert.Equal({w & "_b.mkv"}, ShownVideos(p))
        rename(w & " mkv renamed")
        Assert.Equal(settingsID, p.Run(Function() getSearchSettingsID("{EZFPSEARCHVIDS}", w & " mkv renamed")))
        p.Run(Sub() M.doMovieSavedSearch(w & " mkv renamed"))
        Assert.Equal({w & "_b.mkv"}, ShownVideos(p))
    End Sub
End Class
