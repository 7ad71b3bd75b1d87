Imports System.Data.SqlServerCe
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

<Collection("Program")>
Public Class DatabaseTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    'Answers a message box Yes (Yes/No) or OK, or an input box with text
    Private Shared Function answer(Optional text As String = Nothing) As Action(Of frmEZFPMessageBox)
        Return Sub(m)
                   If text IsNot Nothing Then m.txtInput.Text = text
                   m.DialogResult = If(m.cbYes.Visible, DialogResult.Yes, DialogResult.OK)
               End Sub
    End Function

    Private Shared Function row(f As frmDatabase, file As String) As ListViewItem
        Return f.lstvDatabases.Items.Cast(Of ListViewItem).First(Function(i) i.Text = file)
    End Function

    Private Function count(table As String, where As String) As Integer
        Return p.Run(Function() getRecordCountBySQL(table, where))
    End Function

    'A database made in the database window (New) is chosen there and opened as at start-up;
    'what the program writes into it is read back through ExecSQL's connection and through db, and the other
    'database does not have it
    <Fact>
    Public Sub NewDatabaseIsMadeChosenAndQueried()
        Dim name As String = "newdb" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim file As String = p.Folder & Path.DirectorySeparatorChar & name & ".sdf"
        Dim oldDB As String = p.Run(Function() ezfpDBName)
        Dim oldDefault As String = p.Run(Function() MyMediaViewer.My.Settings.defaultUserDatabase)
        SettingsTests.AnswerDialogs(p, answer(name), answer())
        SettingsTests.AnswerDialogs(Of frmDatabase)(p, Sub(f)
                                                           f.NewToolStripMenuItem.PerformClick()
                                                           row(f, p.Folder & "\" & name & ".sdf").Selected = True
                                                           SettingsTests.ClickOn(f.cbSelectDB)
                                                       End Sub)
        p.Run(Sub() switchEZFPDatabase(False))
        Try
            Assert.Equal(p.Folder & "\" & name & ".sdf", p.Run(Function() ezfpDBName))
            Assert.True(IO.File.Exists(file))
            Assert.Contains(p.Folder & "\" & name & ".sdf", IO.File.ReadAllLines(Path.Combine(p.Folder, "ezfp_databases.txt")))
            p.Run(Sub()
                      connectDatabase(db)
                      setConfigValueByParam("dbcheck", "in " & name)
                  End Sub)
            Assert.Equal(1, count("configsettings", "parameter = 'dbcheck' AND value1 = 'in " & name & "'"))
            Assert.Equal("in " & name, p.Run(Function() db.configsettings.Where(Function(c) c.parameter = "dbcheck").Select(Function(c) c.value1).FirstOrDefault))
        Finally
            p.Run(Sub()
                      ezfpDBName = oldDB
                      connectDatabase(db)
                      MyMediaViewer.My.Settings.defaultUserDatabase = oldDefault
                  End Sub)
        End Try
        Assert.Equal(0, count("configsettings", "parameter = 'dbcheck'"))
        Assert.Equal("", p.Run(Function() getConfigValueByParam("dbcheck")))
    End Sub

    'In the database window a database is backed up, compacted, renamed and deleted as files
    <Fact>
    Public Sub DatabaseIsBackedUpCompactedRenamedAndDeleted()
        Dim name As String = "filedb" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim listed As String = p.Folder & "\" & name & ".sdf"
        Dim renamed As String = p.Folder & "\" & name & "x.sdf"
        SettingsTests.AnswerDialogs(p, answer(name), answer())
        p.Run(Sub() doCreateNewDB(False))
        Assert.True(IO.File.Exists(Path.Combine(p.Folder, name & ".sdf")))

        'backup: a message; compact: Yes, a message; rename: the name, a message; delete: Yes
        SettingsTests.AnswerDialogs(p, answer(), answer(), answer(), answer(name & "x"), answer(), answer())
        Dim sizes As New List(Of Long)
        SettingsTests.AnswerDialogs(Of frmDatabase)(p, Sub(f)
                                                           row(f, listed).Selected = True
                                                           SettingsTests.ClickOn(f.cbBackupDatabase)
                                                           row(f, listed).Selected = True
                                                           SettingsTests.ClickOn(f.cbCompactDB)
                                                           row(f, listed).Selected = True
                                                           SettingsTests.ClickOn(f.cbRenameDatabase)
                                                           row(f, renamed).Selected = True
                                                           sizes.Add(New IO.FileInfo(Path.Combine(p.Folder, name & "x.sdf")).Length)
                                                           SettingsTests.ClickOn(f.cbDeleteDB)
                                                           SettingsTests.ClickOn(f.cbCancel)
                                                       End Sub)
        p.Run(Sub()
                  SettingsTests.Fm().frmDatabase.initDBList()
                  SettingsTests.Fm().frmDatabase.ShowDialog()
              End Sub)
        Dim backups As String() = Directory.GetFiles(Path.Combine(p.Folder, "backup"), name & "_*.sdf")
        Assert.Single(backups)
        Using conn As New SqlCeConnection("Data Source=" & backups(0))
            conn.Open()
            Using cmd As New SqlCeCommand("SELECT count(*) FROM configsettings", conn)
                cmd.ExecuteScalar()
            End Using
        End Using
        Assert.Single(sizes)
        Assert.False(IO.File.Exists(Path.Combine(p.Folder, name & ".sdf")))
        Assert.False(IO.File.Exists(Path.Combine(p.Folder, name & "x.sdf")))
        Dim list As String() = IO.File.ReadAllLines(Path.Combine(p.Folder, "ezfp_databases.txt"))
        Assert.DoesNotContain(listed, list)
        Assert.DoesNotContain(renamed, list)
    End Sub

    'The database window's list (shown as at start-up) paints its rows and then rests: under Mono
    'a colour set while a row paints made the row paint again, for ever, and the window stayed black
    <Fact>
    Public Sub DatabaseListPaintsAndRests()
        Dim paints As Integer = 0
        Dim counts As New List(Of Integer)
        SettingsTests.AnswerDialogs(Of frmDatabase)(p, Sub(f)
                                                           AddHandler f.lstvDatabases.DrawSubItem, Sub() paints += 1
                                                           f.lstvDatabases.Invalidate()
                                                           Dim tm As New Windows.Forms.Timer With {.Interval = 1000}
                                                           AddHandler tm.Tick, Sub()
                                                                                   counts.Add(paints)
                                                                                   If counts.Count < 2 Then Return
                                                                                   tm.Dispose()
                                                                                   SettingsTests.ClickOn(f.cbCancel)
                                                                               End Sub
                                                           tm.Start()
                                                       End Sub)
        p.Run(Sub() switchEZFPDatabase(False))
        Assert.True(counts(0) > 0)
        Assert.Equal(counts(0), counts(1))
    End Sub

    'The program's own SQL runs on the SQL CE stand-in: a SaveChanges insert (new tag category), an
    'EF Distinct (saved searches menu), an EF ToLower compare (deleting a saved search), the TOP (1) probe of
    'the picture search and a DELETE without FROM (tag images backup)
    <Fact>
    Public Sub ProgramSqlRunsOnTheStandIn()
        Dim k As String = "sql" & Guid.NewGuid.ToString("N").Substring(0, 6)

        SettingsTests.AnswerDialogs(Of frmEZFPMessageBox)(p, Sub(m)
                                                                 m.cmboSelect.Text = k & "cat"
                                                                 m.DialogResult = DialogResult.OK
                                                             End Sub)
        Assert.True(p.Run(Function() SettingsTests.Fm().frmSettings.doAddTagCategory(False)))
        Assert.Equal(1, count("searchcriteria", "movie = 'SEARCHTAGINFO' AND category = '" & k & "cat'"))

        Dim menuCount = Function() As Integer
                            Dim sb As New StringBuilder
                            p.Run(Sub() ProgramFixture.Main.buildMovieSearchMenu(sb))
                            Return (sb.Length - sb.ToString.Replace(k & "search", "").Length) \ (k & "search").Length
                        End Function
        p.Run(Function() ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, 'a')", getNextSearchCriteriaId(), EZFPSEARCHVIDS, k & "search"))
        Dim once As Integer = menuCount()
        p.Run(Function() ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, 'b')", getNextSearchCriteriaId(), EZFPSEARCHVIDS, k & "search"))
        Assert.True(once > 0)
        Assert.Equal(once, menuCount())

        p.Run(Function() ExecSQL("INSERT INTO savedsearches (ID, searchname) VALUES ({0}, {1})", 800000 + CInt(p.Run(Function() getNextSearchCriteriaId())), k & " Beach"))
        p.Run(Sub() SettingsTests.Fm().frmSettings.doDeleteTagFromCategory(EZFP_SAVED_TAGS, UCase(k) & " BEACH", True))
        Assert.Equal(0, count("savedsearches", "searchname = '" & k & " Beach'"))

        'frmMain.doGenerateImagePage's probe for a keyword type before it adds that subquery
        Dim probe As String = "SELECT 1 WHERE EXISTS (SELECT top (1) * FROM keyword WHERE type = " & 3 & " AND (( keytags LIKE '%""" & k & """%' ) ))"
        Assert.Equal(0, p.Run(Function() db.ExecuteStoreQuery(Of Integer)(probe).ElementAtOrDefault(0)))
        Dim id As Integer = p.Run(Function() getNextKeywordId())
        p.Run(Function() ExecSQL("INSERT INTO keyword (ID, keyword, type, remoteID, keytags) VALUES ({0}, {1}, 3, 1, {2})", id, k, """" & k & """"))
        Assert.Equal(1, p.Run(Function() db.ExecuteStoreQuery(Of Integer)(probe).ElementAtOrDefault(0)))

        Dim tagDir As String = Path.Combine(p.Folder, "tag_images", k)
        Directory.CreateDirectory(tagDir)
        Using b As New Bitmap(4, 4)
            b.Save(Path.Combine(tagDir, "face.png"))
        End Using
        Try
            p.Run(Sub()
                      doBackupTagImages(Nothing, False)
                      doBackupTagImages(Nothing, False)
                  End Sub)
            Assert.Equal(1, count("tagimages", "category = '" & k & "'"))
        Finally
            Directory.Delete(tagDir, True)
            p.Run(Sub()
                      ExecSQL("DELETE FROM keyword WHERE ID = {0}", id)
                      ExecSQL("DELETE FROM searchcriteria WHERE category LIKE {0}", k & "%")
                      ExecSQL("DELETE FROM tagimages WHERE category = {0}", k)
                  End Sub)
        End Try
    End Sub

    'The sizes the database list (and the thumbnail sheet) show: a size stays in the lower unit up to and
    'including the next power of 1024, with fewer decimals as the number grows
    <Fact>
    Public Sub SizesAreShownInTheUnitBelowTheNextPower()
        Assert.Equal("1,024 bytes", convertNumbertoData(1024))
        Assert.Equal("1.50 KB", convertNumbertoData(1536))
        Assert.Equal("15.0 MB", convertNumbertoData(15 * 1024 * 1024))
    End Sub
End Class
