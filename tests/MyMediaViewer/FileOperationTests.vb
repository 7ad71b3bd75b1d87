Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2
Imports EazyFlixPix.Tests.LibraryTests

'File operations on library videos (clipboard copy/cut/paste, move, rename, delete, shell
'actions, export and titles), started from the video page's selection as the page starts them
<Collection("Program")>
Public Class FileOperationTests
    Implements IDisposable
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
        'These tests run in the video library (another test may have left the pictures shown)
        p.Run(Sub() mediaType = mediaTypes.movies)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim left As String = CloseDialogs(p)
        Assert.True(left = "", "dialogs left open: " & left)
    End Sub

    Private ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    Private Function count(table As String, where As String) As Integer
        Return p.Run(Function() getRecordCountBySQL(table, where))
    End Function

    Private Shared Function sqlPath(folder As String) As String
        Return addSlash(folder).Replace("'", "''")
    End Function

    'A new library folder with the given videos, scanned into the library
    Private Function LibraryFolder(name As String, ParamArray videos() As String) As String
        Dim d As String = p.NewFolder(name)
        For Each v As String In videos
            MakeVideo(d, v)
        Next
        Answering(p, Sub()
                         setFirstTimeUserParam(0, "3")
                         Settings.doAddMoviePath(d, "", False, False, True)
                         Dim c As New Collection
                         c.Add(addSlash(d))
                         M.refreshNewMovies(True, c)
                     End Sub)
        Assert.Equal(videos.Length, count("movies", "fullpath = '" & sqlPath(d) & "'"))
        Return d
    End Function

    'Clicks the main window's menu item (its Click event, as a click on it raises it)
    Private Sub ClickMenu(name As String, ParamArray replies() As Reply)
        Answering(p, Sub() GetType(ToolStripItem).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Member(M, name), New Object() {EventArgs.Empty}), replies)
    End Sub

    'Selects the video in the video page (the page's row selection), the list read again first
    Private Function SelectVideo(folder As String, name As String) As Integer
        Return Answered(p, Function()
                         M.toggleMainPanel(True)
                         refreshVideoRecordset(False, True)
                         M.videogrid_doClearSelectedRows()
                         Dim id As Integer = getMovieIDByName(addSlash(folder), name)
                         M.videogrid_doGridItemSelectionEvent(g_videoGridRowsByID(id))
                         Return id
                     End Function)
    End Function

    'Edit ▸ Copy on a selected video, then Edit ▸ Paste into another library folder chosen in
    'the folder browser (the list shows videos of several folders, so the program asks): the file is copied there and imported, the original stays
    <Fact>
    Public Sub CopyAndPasteAVideo()
        Dim src As String = LibraryFolder("CopyFrom", "copy me.mp4")
        Dim dst As String = LibraryFolder("CopyTo", "there.mp4")
        SelectVideo(src, "copy me.mp4")
        Answering(p, Sub() M.doEditMenuCommand(EditMenuCmd.COPY))
        Answering(p, Sub() M.doEditMenuCommand(EditMenuCmd.PASTE), ChooseFolder(dst))
        Assert.True(File.Exists(Path.Combine(dst, "copy me.mp4")))
        Assert.True(File.Exists(Path.Combine(src, "copy me.mp4")))
        Assert.Equal(1, count("movies", "fullpath = '" & sqlPath(dst) & "' AND filename = 'copy me.mp4'"))
        Assert.Equal(1, count("movies", "fullpath = '" & sqlPath(src) & "' AND filename = 'copy me.mp4'"))
    End Sub

    'Rename in the page (window.external.doEZFPEditableUpdate on a video's name) and delete
    '(Edit ▸ Delete, confirmed in frmEZFPProcessFiles)
    <Fact>
    Public Sub RenameAndDeleteAVideo()
        Dim d As String = LibraryFolder("Rename", "old name.mp4", "delete me.mp4")
        Dim id As Integer = SelectVideo(d, "old name.mp4")
        Answering(p, Sub()
                         g_VideoObjectContext = 2
                         M.doEZFPEditableUpdate(id, g_videoGridRowsByID(id), "t" & id, 0, "new name")
                     End Sub)
        Assert.Equal(1, count("movies", "ID = " & id & " AND filename = 'new name.mp4'"))
        Assert.True(File.Exists(Path.Combine(d, "new name.mp4")))
        Assert.False(File.Exists(Path.Combine(d, "old name.mp4")))

        Dim delId As Integer = SelectVideo(d, "delete me.mp4")
        'there is no recycle bin here: the file is deleted for good
        Answering(p, Sub() M.doEditMenuCommand(EditMenuCmd.DELETE),
                  Answer(Of frmEZFPProcessFiles)(Sub(f)
                                                     f.chkDeleteRecycleBin.Checked = False
                                                     f.DialogResult = DialogResult.Yes
                                                 End Sub))
        Assert.Equal(0, count("movies", "ID = " & delId))
        Assert.False(File.Exists(Path.Combine(d, "delete me.mp4")))
        Assert.True(File.Exists(Path.Combine(d, "new name.mp4")))
    End Sub

    'Shell actions on a selected video: the Properties dialog has no shell here, so the program
    'says it cannot open it; the full path goes to the clipboard; the file dates are changed
    <Fact>
    Public Sub ShellActionsOnAVideo()
        Dim d As String = LibraryFolder("Shell", "dated.mp4")
        Dim f As String = Path.Combine(d, "dated.mp4")
        Dim id As Integer = SelectVideo(d, "dated.mp4")
        Dim shown As String = Nothing
        ClickMenu("FilePropertiesToolStripMenuItem", Answer(Of frmEZFPMessageBox)(Sub(b)
                                                                                      shown = CType(Member(b, "lblMessage"), Control).Text
                                                                                      b.DialogResult = DialogResult.OK
                                                                                  End Sub))
        Assert.Equal("Unable to open file properties dialog.", shown)

        ClickMenu("VidPopUpMenu4")
        Assert.Equal(addSlash(d) & "dated.mp4", p.Run(Function() Clipboard.GetText()))

        Dim newDate As New Date(2020, 5, 17, 10, 30, 0)
        ClickMenu("ChangeDatesToolStripMenuItem", Answer(Of frmEZFPProcessFiles)(Sub(b)
                                                                                     b.dtpCreated.Value = newDate
                                                                                     b.dtpModified.Value = newDate
                                                                                     b.DialogResult = DialogResult.Yes
                                                                                 End Sub))
        Assert.Equal(newDate, File.GetLastWriteTime(f))
        Assert.Equal(newDate, CDate(Scalar("SELECT filedate FROM movies WHERE ID = " & id)))
    End Sub

    'The selected videos exported to a .csv (save dialog) and their titles set from the file names
    <Fact>
    Public Sub ExportListAndSetTitlesFromFilenames()
        Dim d As String = LibraryFolder("Export", "first take.mp4")
        Dim id As Integer = SelectVideo(d, "first take.mp4")
        Dim csv As String = Path.Combine(p.NewFolder("Csv"), "videos.csv")
        ClickMenu("ExportListTocsvToolStripMenuItem", ChooseFiles(CType(Member(M, "SaveFileDialog1"), FileDialog), csv))
        Assert.True(File.Exists(csv))
        Dim lines() As String = File.ReadAllLines(csv)
        Assert.Equal(2, lines.Length)
        Assert.Contains("first take", lines(1))

        Dim yes As Reply = Answer(Of frmEZFPMessageBox)(Sub(b) b.DialogResult = DialogResult.Yes)
        ClickMenu("SetTitleToFilenameToolStripMenuItem", yes, yes)
        Assert.Equal("first take", Scalar("SELECT title FROM movies WHERE ID = " & id))
    End Sub

    'A web file's name for a download (the browser's downloads): a name whose upper-case extension
    'matches the content type (CLIP.MP4 sent as video/mp4) keeps it and gets no second extension
    <Fact>
    Public Sub DownloadNameKeepsAnUpperCaseExtension()
        Using site As New LocalSite(New Dictionary(Of String, Byte()) From {{"CLIP.MP4", New Byte() {0}}})
            Assert.Equal("CLIP.MP4", p.Run(Function() getFileDownloadProperties(site.Url & "CLIP.MP4").name))
        End Using
    End Sub
End Class
