Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'Tagging selected media, managing tags and tag categories, parsing file and folder names
'into tags, importing tags from .nfo files and file metadata
<Collection("Program")>
Public Class TagTests
    Implements IDisposable

    Private ReadOnly p As ProgramFixture
    Private ReadOnly savedMediaType As Integer
    Public Sub New(p As ProgramFixture)
        Me.p = p
        savedMediaType = p.Run(Function() mediaType)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SearchTests.EndTest(p, savedMediaType)
    End Sub

    Private Shared ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'The tags of a video of the library, as its keyword row holds them
    Private Function tagsOf(folder As String, name As String) As List(Of String)
        Return p.Run(Function()
                         Dim k As New Dictionary(Of String, String)
                         loadAssignedKeywords(folder & name, k, Nothing, Nothing, mediaTypes.movie, False, True)
                         Return k.Values.OrderBy(Function(s) s).ToList
                     End Function)
    End Function

    'The tag menu of the video page's context menu, opened; the item of that caption
    Private Function tagMenuItem(caption As String) As ToolStripItem
        Return p.Run(Function()
                         M.g_TagMenuStrip.doBuildTagMenuItems(M.AddTagsToolStripMenuItem, 0)
                         M.g_TagMenuStrip.AddTags_Opening(M.AddTagsToolStripMenuItem, EventArgs.Empty)
                         Return M.g_TagMenuStrip.tagCustomizableContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text.Trim = caption)
                     End Function)
    End Function

    'The tag menu item clicked, the prompt it shows answered with text
    Private Sub clickWithPrompt(item As String, text As String)
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                        b.txtInput.Text = text
                                                        b.DialogResult = DialogResult.OK
                                                    End Sub, Sub() tagMenuItem(item).PerformClick())
    End Sub

    '"Add tags ▸ New..." tags every selected video (several tags split at ";"), the tags become
    'recent tags; "Remove tag..." takes one off again
    <Fact>
    Public Sub TagMenuAddsTagsToSelectedVideosAndRemovesThem()
        Dim w As String = SearchTests.Word("lynx")
        Dim d As String = SearchTests.ImportVideos(p, "tagmenu", w & "_1.mp4", w & "_2.mp4", w & "_3.mp4")
        SearchTests.ShowAndSelect(p, d, w & "_1.mp4", w & "_2.mp4")
        clickWithPrompt("New...", w & "a; " & w & "b")
        Assert.Equal({w & "a", w & "b"}, tagsOf(d, w & "_1.mp4"))
        Assert.Equal({w & "a", w & "b"}, tagsOf(d, w & "_2.mp4"))
        Assert.Empty(tagsOf(d, w & "_3.mp4"))
        Assert.Equal(1, p.Run(Function() getRecordCountBySQL("searchcriteria", "movie = 'SEARCHTAGINFO' AND category = '" & EZFP_RECENT_TAGS & "' AND value1 = '" & w & "b'")))
        clickWithPrompt("Remove tag...", w & "a")
        Assert.Equal({w & "b"}, tagsOf(d, w & "_1.mp4"))
        Assert.Equal({w & "b"}, tagsOf(d, w & "_2.mp4"))
    End Sub

    'A tag renamed on its tag category page is renamed on the videos that carry it
    <Fact>
    Public Sub RenamedTagIsRenamedOnItsVideos()
        Dim w As String = SearchTests.Word("crane")
        Dim d As String = SearchTests.ImportVideos(p, "rename", w & ".mp4")
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        SearchTests.TagSelected(p, w & "old; other" & w)
        p.Run(Sub()
                  mediaType = 0
                  M.doRenameTagValueByCategory(EZFP_UNCATEGORIZED_TAGS, w & "old", w & "new", True)
              End Sub)
        Assert.Equal({w & "new", "other" & w}, tagsOf(d, w & ".mp4"))
    End Sub

    'A tag deleted from its tag category page, with "remove from all media" ticked, is taken off
    'the videos that carry it
    <Fact>
    Public Sub TagDeletedFromItsPageLeavesTheVideos()
        Dim w As String = SearchTests.Word("tern")
        Dim d As String = SearchTests.ImportVideos(p, "tagdelete", w & ".mp4")
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        SearchTests.TagSelected(p, w & "gone; " & w & "kept")
        Dim uncat As Integer = p.Run(Function() getTagCategoryIdxByName(EZFP_UNCATEGORIZED_TAGS))
        p.Run(Sub() M.doShowTagCategory(uncat, 0))
        Assert.True(SearchTests.WaitFor(Function() File.ReadAllText(Path.Combine(p.Folder, "temp", "videolibrary.htm")).Contains(w & "gone")))
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                        b.doToggleWebCheckBox(True)
                                                        b.DialogResult = DialogResult.Yes
                                                    End Sub, Sub()
                                                                 Dim tile As Integer = Enumerable.Range(1, g_VideoTagCategory.Count).First(Function(i) CStr(g_VideoTagCategory(i)) = w & "gone")
                                                                 M.doSelectVideoTagCategory(uncat, tile, False, True)
                                                                 M.DeleteTagToolStripMenuItem.PerformClick()
                                                             End Sub)
        Assert.Equal({w & "kept"}, tagsOf(d, w & ".mp4"))
    End Sub

    'A picture that is not a .jpg, chosen for a tag on its page ("Tag information"), is kept as the
    'tag's picture (converted to .jpg in the tag pictures' folder)
    <Fact>
    Public Sub PngPictureChosenOnTheTagPageIsKept()
        Dim tag As String = SearchTests.Word("puffin")
        Dim pic As String = LibraryTests.MakePicture(p.NewFolder("tagpic"), tag & ".png")
        p.Run(Sub()
                  addNewTagValueToCategory(tag, "Actors", True, True)
                  updateTagInformation(True)
              End Sub)
        MediaInfoTests.Answer(Of frmEditCast)(p, Sub(d)
                                                     MediaInfoTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                                                                        b.txtMediaArtFile.Text = pic
                                                                                                        b.DialogResult = DialogResult.OK
                                                                                                    End Sub)
                                                     d.doUpdateTagImage(1)
                                                     d.btnOk.PerformClick()
                                                 End Sub)
        p.Run(Sub()
                  Dim catIdx As Integer = getTagCategoryIdxByName("Actors")
                  M.doGenerateVideoTagCategoryPage(catIdx, 1)
                  M.doVideoTagCategoryOptions(7, catIdx, Enumerable.Range(1, g_VideoTagCategory.Count).First(Function(i) CStr(g_VideoTagCategory(i)) = tag))
              End Sub)
        Assert.Equal(tag & ".jpg", p.Run(Function() getTagImageFilename("Actors", tag)))
        Assert.True(File.Exists(Path.Combine(p.Folder, "tag_images", "Actors", tag & ".jpg")))
        Assert.DoesNotContain(Directory.GetFiles(Path.GetDirectoryName(p.Folder)), Function(f) f.Contains("\"))
    End Sub

    'On a tag category page, Tag image ▸ From file with a .jpg: the picture is saved as the tag's
    'image, then the page is updated (it reads the page's Document, after the file dialog has closed)
    <Fact>
    Public Sub TagImageFromFileGivesTheTagItsPicture()
        Dim w As String = SearchTests.Word("wren")
        Dim jpg As String = PictureTests.makePicture(p.NewFolder("tagimage"), "face.jpg", 120, 160)
        Dim cat As Integer = p.Run(Function()
                                       addNewTagValueToCategory(w, "Birds" & w, True, True)
                                       updateTagInformation(True)
                                       mediaType = 0
                                       M.toggleMainPanel(True)
                                       M.doGenerateVideoTagCategoryPage(getTagCategoryIdxByName("Birds" & w), 1)
                                       Return getTagCategoryIdxByName("Birds" & w)
                                   End Function)
        Assert.True(SearchTests.WaitFor(Function() p.Run(Function() M.WebBrowser1.Document IsNot Nothing)))
        Dim ofd As FileDialog = p.Run(Function() LibraryTests.Settings.SelectTagImageDialog)
        LibraryTests.Answering(p, Sub()
                                      M.doSelectVideoTagCategory(cat, Enumerable.Range(1, g_VideoTagCategory.Count).First(Function(i) CStr(g_VideoTagCategory(i)) = w), False, False)
                                      M.TagImageFromFileToolStripMenuItem.PerformClick()
                                  End Sub, LibraryTests.ChooseFiles(ofd, jpg))
        Assert.True(File.Exists(Path.Combine(p.Folder, "tag_images", "Birds" & w, w & ".jpg")))
    End Sub

    '"Parse filename..." lists the selected videos with the tags their file name (split at the
    'replaced characters) and their folder name give; the tags are added to the videos
    <Fact>
    Public Sub ParseFilenameAddsNameAndFolderAsTags()
        Dim w As String = SearchTests.Word("kite")
        Dim d As String = SearchTests.ImportVideos(p, w & "Trip", w & "_sun-beach.mp4")
        Dim folderTag As String = Path.GetFileName(removeSlash(d))
        SearchTests.ShowAndSelect(p, d, w & "_sun-beach.mp4")
        'the dialog keeps its options in the settings: put back afterwards
        keepingSettings({"parsefilenameuseexisting", "filetagseparator", "filereplacechars", "fileexclusionchars"},
                        Sub()
            SearchTests.Answer(Of frmParseFilenameToTags)(p, Sub(f)
                                                                 f.chkUseExistingTags.Checked = False
                                                                 f.cmboTagSeparator.Text = "none"
                                                                 f.txtFilenameReplaceChars.Text = "_ -"
                                                                 f.chkApplyExcFilename.Checked = True
                                                                 f.chkApplyExcPath.Checked = False
                                                                 f.chkParseFilename.Checked = True
                                                                 f.cmboParseFolderLevel.Text = "1"
                                                                 f.chkParseFolder.Checked = True
                                                                 SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.OK, Sub() f.cbParseFilename.PerformClick())
                                                             End Sub, Sub() tagMenuItem("Parse filename...").PerformClick())
                        End Sub)
        Assert.Equal({"beach", folderTag, w, "sun"}.OrderBy(Function(s) s), tagsOf(d, w & "_sun-beach.mp4"))
    End Sub

    '"Import NFO data" takes the genres, studios and actors of the .nfo file beside each selected
    'video as its tags
    <Fact>
    Public Sub ImportNfoTagsTheVideosFromTheirNfoFiles()
        Dim w As String = SearchTests.Word("puffin")
        Dim d As String = SearchTests.ImportVideos(p, "nfo", w & ".mp4")
        File.WriteAllText(Path.Combine(d, w & ".nfo"), "<movie><title>" & w & " title</title><genre>Drama" & w & "</genre><studio>Coast" & w & "</studio><actor><name>Ann " & w & "</name><role>x</role></actor></movie>")
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        p.Run(Sub() tagMenuItem("Import NFO data").PerformClick())
        Assert.Equal({"Ann " & w, "Coast" & w, "Drama" & w}, tagsOf(d, w & ".mp4"))
    End Sub
    'The settings named are put back after the action, as it found them
    Private Sub keepingSettings(params() As String, action As Action)
        Dim saved() As String = p.Run(Function() params.Select(Function(n) getConfigValueByParam(n)).ToArray)
        Try
            action()
        Finally
            p.Run(Sub()
                      For i As Integer = 0 To params.Length - 1
                          setConfigValueByParam(params(i), saved(i))
                      Next
                  End Sub)
        End Try
    End Sub

    '"Import NFO data" on a video whose .nfo holds a title, a plot, a thumb and a fanart thumb
    '(pictures beside it), the boxes of Settings > Import Settings for title, description, thumbnail
    'and fan art set to ticked; the video's title, description, custom thumbnail and media art count
    Private Function importNfoWithBoxes(w As String, ticked As Boolean) As String
        Dim d As String = SearchTests.ImportVideos(p, "nfo", w & ".mp4")
        PictureTests.makePicture(d, "poster.jpg", 120, 160)
        PictureTests.makePicture(d, "fan.jpg", 320, 180)
        File.WriteAllText(Path.Combine(d, w & ".nfo"), "<movie><title>" & w & " title</title><plot>A " & w & " plot.</plot><thumb>poster.jpg</thumb><fanart><thumb>fan.jpg</thumb></fanart></movie>")
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        Dim params() As String = {"chkimportnfo_title", "chkimportnfo_description", "chkimportnfo_thumbnail", "chkimportnfo_fanart"}
        keepingSettings(params, Sub()
                                    p.Run(Sub() params.ToList.ForEach(Sub(n) setConfigValueByParam(n, ticked)))
                                    p.Run(Sub() tagMenuItem("Import NFO data").PerformClick())
                                End Sub)
        Return p.Run(Function()
                         Dim id As Integer = getMovieIDByName(d, w & ".mp4")
                         Return getRecordCountBySQL("movies", "ID = " & id & " AND title = '" & w & " title'") & "|" & getMediaDescription(mediaTypes.movie, "", id, False) & "|" &
                                g_VideoThumbnailTools.isCustomThumbnail(d & w & ".mp4") & "|" & getRecordCountBySQL("mediaart", "remoteID = " & id & " AND flag = 'M'")
                     End Function)
    End Function
    <Fact>
    Public Sub ImportNfoTakesTitlePlotThumbnailAndFanartWhenTicked()
        Dim w As String = SearchTests.Word("tern")
        Assert.Equal("1|Title: " & w & " title" & vbCrLf & "Plot: A " & w & " plot.|True|1", importNfoWithBoxes(w, True))
    End Sub
    <Fact>
    Public Sub ImportNfoLeavesTitlePlotThumbnailAndFanartWhenUnticked()
        Assert.Equal("0||False|0", importNfoWithBoxes(SearchTests.Word("skua"), False))
    End Sub
    '"Import metadata" takes the title in each selected video file's metadata as a tag
    <Fact>
    Public Sub ImportMetadataTagsTheVideosWithTheirTitle()
        Dim w As String = SearchTests.Word("gull")
        Dim d As String = SearchTests.ImportVideos(p, "metadata", w & ".mp4")
        Dim psi As New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=duration=1:size=160x120:rate=10 -pix_fmt yuv420p -metadata title=""" & w & " harbor"" """ & Path.Combine(removeSlash(d), w & ".mp4") & """") With {.UseShellExecute = False}
        Using pr As Process = Process.Start(psi)
            pr.WaitForExit()
        End Using
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        'the question, then "Import complete!"
        Dim answers As Integer = 0
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                        answers += 1
                                                        b.DialogResult = If(answers = 1, DialogResult.Yes, DialogResult.OK)
                                                    End Sub, Sub() tagMenuItem("Import metadata").PerformClick())
        Assert.Equal({Char.ToUpper(w(0)) & w.Substring(1) & " Harbor"}, tagsOf(d, w & ".mp4"))
    End Sub
    'Tags typed in different case are one tag; "Copy tags" takes the tags of a video and "Paste tags"
    'adds them to the videos selected then
    <Fact>
    Public Sub CopiedTagsArePastedOntoOtherVideos()
        Dim w As String = SearchTests.Word("hare")
        Dim d As String = SearchTests.ImportVideos(p, "copytags", w & "_src.mp4", w & "_dst.mp4")
        SearchTests.ShowAndSelect(p, d, w & "_src.mp4")
        SearchTests.TagSelected(p, "Fox" & w & "; fox" & w & "; den" & w)
        Assert.Equal({"den" & w, "Fox" & w}, tagsOf(d, w & "_src.mp4"))
        p.Run(Sub() tagMenuItem("Copy tags").PerformClick())
        SearchTests.ShowAndSelect(p, d, w & "_dst.mp4")
        p.Run(Sub() tagMenuItem("Paste tags").PerformClick())
        Assert.Equal({"den" & w, "Fox" & w}, tagsOf(d, w & "_dst.mp4"))
    End Sub

    '"Clear tags" asks first; "No" keeps the tags, "Yes" takes all of them off
    <Fact>
    Public Sub ClearTagsOnlyAfterYes()
        Dim w As String = SearchTests.Word("newt")
        Dim d As String = SearchTests.ImportVideos(p, "cleartags", w & ".mp4")
        SearchTests.ShowAndSelect(p, d, w & ".mp4")
        SearchTests.TagSelected(p, w & "a; " & w & "b")
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.No, Sub() tagMenuItem("Clear tags").PerformClick())
        Assert.Equal(2, tagsOf(d, w & ".mp4").Count)
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.Yes, Sub() tagMenuItem("Clear tags").PerformClick())
        Assert.Empty(tagsOf(d, w & ".mp4"))
    End Sub
End Class
