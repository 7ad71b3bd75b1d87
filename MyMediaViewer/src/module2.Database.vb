Imports System.Data.EntityClient
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions
Imports Ionic.Zip

''' <summary>
''' The library database: the file in use (ezfpDBName), its Entity Framework context (db), the list
''' of known databases (g_ezfpDatabases) and the SQL helpers every form calls.
''' </summary>
Partial Module module2

    ''' <summary>
    ''' Context of the database in use, opened by connectDatabase. New mmvdbEntities() reaches the
    ''' same file, because its connection string is built from ezfpDBName.
    ''' </summary>
    Public db As mmvdbEntities
    ''' <summary>Full path of the database file in use.</summary>
    Public ezfpDBName As String = ""
    ''' <summary>
    ''' File name of the database in use without its extension. It goes into the names of the
    ''' category thumbnail files, which are shared by all databases.
    ''' </summary>
    Public ezfpDBID As String = ""
    ''' <summary>Known databases keyed by file name, as listed in frmDatabase.</summary>
    Public g_ezfpDatabases As New Dictionary(Of String, ezfpDatabases)
    ''' <summary>Set by connectDatabase when the database file is read-only.</summary>
    Public bDatabaseLocked As Boolean = False
    ''' <summary>True while the database holds no videos (kept by the code that loads the video list).</summary>
    Public bGlobalDBNoRecords As Boolean = False
    ''' <summary>Developer mode switch of frmMain.tsShowSQL: show the SQL of the searches.</summary>
    Public gEZFPShowSQL As Boolean = False
    ''' <summary>While True, saveDBConn leaves the store connection open between saves.</summary>
    Public bMaintainDBConnection As Boolean = False

    ''' <summary>Values are the values of frmMediaInfo.mediaType (0 video, 1 image).</summary>
    Public Enum mmDatabaseTypeEnum
        MOVIE = 0
        PICTURE = 1
    End Enum

    ''' <summary>Keys of frmMain.tmrNavMovies_Tick.</summary>
    Public Enum dbTables
        ' 38 builds the video categories page (doGenerateVideoCategoryPage).
        category = 38
    End Enum

    ''' <summary>File name of the database made on the first start, from the mmvdb template.</summary>
    Private Const EZFP_DEFAULT_DATABASE As String = "mmvdb.sdf"

    ''' <summary>
    ''' SQL CE connection string of a database file (default: the one in use). VideoThumbnailTools
    ''' reuses the ";Persist..." tail of it for its own files.
    ''' </summary>
    Public Function getDBConnectionString(Optional ByVal dbFile As String = "") As String
        If dbFile.Trim.Length = 0 Then dbFile = ezfpDBName
        Return "Data Source=" & dbFile & ";Max Database Size=2048;Persist Security Info=False"
    End Function

    ''' <summary>Entity Framework connection string of a database file, with the embedded mmvdb model.</summary>
    Public Function getEntityConnectionString(Optional ByVal dbFile As String = "") As String
        Dim ecsb As New EntityConnectionStringBuilder
        ecsb.Metadata = "res://*/mmvdb.csdl|res://*/mmvdb.ssdl|res://*/mmvdb.msl"
        ecsb.Provider = "System.Data.SqlServerCe.4.0"
        ecsb.ProviderConnectionString = getDBConnectionString(dbFile)
        Return ecsb.ToString
    End Function

#Region "SQL helpers"

    ''' <summary>
    ''' Runs a statement on the database in use and returns the rows affected (0 on any error).
    ''' {0}, {1}... in the text are the parameters in order, as in ExecuteStoreCommand.
    ''' </summary>
    Public Function ExecSQL(ByVal commandText As String, ParamArray parameters() As Object) As Integer
        Dim bRecords As Integer = 0
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                bRecords = execSQLOnConnection(Regex.Replace(commandText, "\{(\d+)\}", "@$1"), conn, parameters)
            End Using
        Catch ex As Exception
            bRecords = 0
        End Try
        Return bRecords
    End Function

    ''' <summary>
    ''' Runs a statement on an open connection with @0, @1... parameters and returns the rows
    ''' affected, never negative. Any error gives 0. ExecSQL and VideoThumbnailTools use it.
    ''' </summary>
    Public Function execSQLOnConnection(ByVal commandText As String, ByRef _conn As SqlCeConnection, ParamArray parameters() As Object) As Integer
        Dim bRecords As Integer = 0
        Try
            Using conn As SqlCeCommand = New SqlCeCommand(commandText, _conn)
                If Not IsNothing(parameters) Then
                    For i As Integer = 0 To parameters.Length - 1
                        conn.Parameters.AddWithValue("@" & i, If(parameters(i), DBNull.Value))
                    Next
                End If
                bRecords = conn.ExecuteNonQuery()
            End Using

            If bRecords < 0 Then bRecords = 0
        Catch ex As Exception
            bRecords = 0
        End Try
        Return bRecords
    End Function

    ''' <summary>First column of the first row of a query on the database in use ({n} parameters as in ExecSQL).</summary>
    Private Function getScalarBySQL(ByVal commandText As String, ParamArray parameters() As Object) As Object
        Using conn As New SqlCeConnection(getDBConnectionString())
            conn.Open()
            Using cmd As New SqlCeCommand(Regex.Replace(commandText, "\{(\d+)\}", "@$1"), conn)
                If Not IsNothing(parameters) Then
                    For i As Integer = 0 To parameters.Length - 1
                        cmd.Parameters.AddWithValue("@" & i, If(parameters(i), DBNull.Value))
                    Next
                End If
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Rows of table that match the where clause (text as written, without WHERE); 0 on error.</summary>
    Public Function getRecordCountBySQL(ByVal table As String, ByVal where As String) As Integer
        Try
            Dim n As Object = getScalarBySQL("SELECT count(*) FROM " & table & If(where.Trim.Length > 0, " WHERE " & where, ""))
            If IsNothing(n) OrElse IsDBNull(n) Then Return 0
            Return CInt(n)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function doesTableExist(ByVal table As String) As Boolean
        Try
            Return CInt(getScalarBySQL("SELECT count(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = {0}", table)) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function doesIndexExist(ByVal table As String, ByVal index As String) As Boolean
        Try
            Return CInt(getScalarBySQL("SELECT count(*) FROM INFORMATION_SCHEMA.INDEXES WHERE TABLE_NAME = {0} AND INDEX_NAME = {1}", table, index)) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub createIndex(ByVal table As String, ByVal index As String, ByVal column As String, ByVal unique As Boolean)
        ExecSQL("CREATE " & If(unique, "UNIQUE ", "") & "INDEX " & index & " ON " & table & " (" & column & ")")
    End Sub

    ''' <summary>
    ''' Makes the videoclips table if it is missing. With dropExisting the table is dropped first,
    ''' so every clip is gone. With showError a failure is reported.
    ''' </summary>
    Public Sub createVideoClipTable(ByVal dropExisting As Boolean, ByVal showError As Boolean)
        createTable("videoclips", "CREATE TABLE videoclips (ID int NOT NULL PRIMARY KEY, checksum nvarchar(32), videoid int, description nvarchar(255), fullpath nvarchar(500), filename nvarchar(255), starttime int, endtime int)", dropExisting, showError)
    End Sub

    ''' <summary>As createVideoClipTable, for the videoplaylists table.</summary>
    Public Sub createVideoPlaylistTable(ByVal dropExisting As Boolean, ByVal showError As Boolean)
        createTable("videoplaylists", "CREATE TABLE videoplaylists (ID int NOT NULL PRIMARY KEY, bookmarkid int, videoid int, checksum nvarchar(32), fullpath nvarchar(500), filename nvarchar(255), description nvarchar(255), position int)", dropExisting, showError)
    End Sub

    Private Sub createTable(ByVal table As String, ByVal createSQL As String, ByVal dropExisting As Boolean, ByVal showError As Boolean)
        If dropExisting AndAlso doesTableExist(table) Then ExecSQL("DROP TABLE " & table)
        If Not doesTableExist(table) Then ExecSQL(createSQL)
        If showError AndAlso Not doesTableExist(table) Then
            frmEZFPMessageBox.showEZFPMsgBox("Unable to create table <b>" & table & "</b>", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

#End Region

#Region "Next IDs"

    ''' <summary>IDs are assigned by the program: the highest ID of the table plus 1, or 1 for an empty table.</summary>
    Private Function getNextId(ByVal table As String, ByVal column As String) As Integer
        Try
            Dim n As Object = getScalarBySQL("SELECT max(" & column & ") FROM " & table)
            If IsNothing(n) OrElse IsDBNull(n) Then Return 1
            Return CInt(n) + 1
        Catch ex As Exception
            Return 1
        End Try
    End Function

    Public Function getNextSlideShowId() As Integer
        Return getNextId("Slideshow", "ID")
    End Function

    ''' <summary>
    ''' The ID is read from the table on every call, so after the table is emptied (reset) the next
    ''' ID is 1 again. The same holds for the other getNext*Id functions that take reset.
    ''' </summary>
    Public Function getNextPlaylistId(Optional ByVal reset As Boolean = False) As Integer
        Return getNextId("videoplaylists", "ID")
    End Function

    Public Function getNextVideoClipId(Optional ByVal reset As Boolean = False) As Integer
        Return getNextId("videoclips", "ID")
    End Function

    Public Function getNextClipToVideoQueueId(Optional ByVal reset As Boolean = False) As Integer
        Return getNextId("cliptovideo_queue", "ID")
    End Function

    Public Function getNextFavoriteFolderId(Optional ByVal reset As Boolean = False) As Integer
        Return getNextId("favoritefolders", "ID")
    End Function

    Public Function getNextMediaArtId(Optional ByVal reset As Boolean = False) As Integer
        Return getNextId("mediaart", "ID")
    End Function

    Public Function getNextSearchCriteriaId() As Integer
        Return getNextId("searchcriteria", "ID")
    End Function

    Public Function getNextKeywordId() As Integer
        Return getNextId("keyword", "ID")
    End Function

    Public Function getNextVideoSceneId() As Integer
        Return getNextId("videoscenes", "id")
    End Function

    Public Function getNextVideoPreviewId() As Integer
        Return getNextId("videopreview", "id")
    End Function

    Public Function getNextWatchLaterId() As Integer
        Return getNextId("videowatchlater", "ID")
    End Function

    ''' <summary>Position after the last video of the playlist (1 for an empty playlist).</summary>
    Public Function getNextVideoPlaylistPosition(ByVal playlist As String) As Integer
        Try
            Dim n As Object = getScalarBySQL("SELECT max(position) FROM videoplaylists WHERE description = {0}", playlist)
            If IsNothing(n) OrElse IsDBNull(n) Then Return 1
            Return CInt(n) + 1
        Catch ex As Exception
            Return 1
        End Try
    End Function

#End Region

#Region "Connection"

    ''' <summary>
    ''' Points dbEntities at the database in use: the old context is disposed and a new one opened.
    ''' With no database chosen yet, the user's default database is taken.
    ''' </summary>
    Public Sub connectDatabase(ByRef dbEntities As mmvdbEntities, Optional ByVal showError As Boolean = True)
        If ezfpDBName.Trim.Length = 0 Then ezfpDBName = getDefaultDatabase()

        If Not IsNothing(dbEntities) Then
            Try
                dbEntities.Dispose()
            Catch ex As Exception
            End Try
        End If

        ezfpDBID = Path.GetFileNameWithoutExtension(ezfpDBName)
        bDatabaseLocked = File.Exists(ezfpDBName) AndAlso (File.GetAttributes(ezfpDBName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly

        dbEntities = New mmvdbEntities()
        doOpenDBEntities(dbEntities, showError)
    End Sub

    ''' <summary>
    ''' Opens the store connection of a context, which then stays open until it is closed or
    ''' released by saveDBConn. Without it, Entity Framework opens and closes it for every query.
    ''' </summary>
    Public Sub doOpenDBEntities(ByRef dbEntities As mmvdbEntities, Optional ByVal showError As Boolean = True)
        Try
            If IsNothing(dbEntities) Then dbEntities = New mmvdbEntities()
            If dbEntities.Connection.State <> ConnectionState.Open Then dbEntities.Connection.Open()
        Catch ex As Exception
            If showError Then
                frmEZFPMessageBox.showEZFPMsgBox("Unable to open database <b>" & ezfpDBName & "</b>" & vbCrLf & vbCrLf & ex.Message, vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the pending changes of db. clearAll then drops the entities db holds, and newContext
    ''' replaces db with a new context, so rows changed by raw SQL are read again. Unless
    ''' bMaintainDBConnection is set, the store connection is released afterwards.
    ''' </summary>
    Public Sub saveDBConn(Optional ByVal saveChanges As Boolean = True, Optional ByVal clearAll As Boolean = False, Optional ByVal showError As Boolean = False, Optional ByVal newContext As Boolean = False)
        If IsNothing(db) Then Exit Sub
        Try
            If saveChanges Then db.SaveChanges()
        Catch ex As Exception
            If showError Then
                frmEZFPMessageBox.showEZFPMsgBox("Error saving to database!" & vbCrLf & vbCrLf & ex.Message, vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End Try

        If newContext Then
            clearDBConn(False, showError)
        ElseIf clearAll Then
            Try
                For Each entry In db.ObjectStateManager.GetObjectStateEntries(EntityState.Added Or EntityState.Deleted Or EntityState.Modified Or EntityState.Unchanged).ToList
                    If Not IsNothing(entry.Entity) Then db.Detach(entry.Entity)
                Next
            Catch ex As Exception
            End Try
        End If

        If Not bMaintainDBConnection Then
            Try
                db.Connection.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Replaces db with a new context on the same database, dropping every entity and unsaved change
    ''' it held (they are saved first with saveChanges).
    ''' </summary>
    Public Sub clearDBConn(Optional ByVal saveChanges As Boolean = False, Optional ByVal showError As Boolean = False)
        If saveChanges AndAlso Not IsNothing(db) Then
            Try
                db.SaveChanges()
            Catch ex As Exception
            End Try
        End If
        connectDatabase(db, showError)
    End Sub

#End Region

#Region "Database list"

    ''' <summary>The list of known databases, one full path per line.</summary>
    Private Function getDatabaseListFile() As String
        Return addSlash(LocalAppDataFolder) & "ezfp_databases.txt"
    End Function

    ''' <summary>
    ''' Reads the list of known databases into g_ezfpDatabases. On the first start the list is empty:
    ''' the default database is made from the template and listed.
    ''' </summary>
    Public Sub doInitDatabases()
        g_ezfpDatabases.Clear()
        Try
            If File.Exists(getDatabaseListFile()) Then
                For Each sLine As String In File.ReadAllLines(getDatabaseListFile())
                    If sLine.Trim.Length > 0 Then
                        doAddDBToGlobalObject(splitFileAndPath(sLine.Trim, True), splitFileAndPath(sLine.Trim, False))
                    End If
                Next
            End If

            If g_ezfpDatabases.Count = 0 Then
                Dim defaultDB As String = addSlash(LocalAppDataFolder) & EZFP_DEFAULT_DATABASE
                If Not File.Exists(defaultDB) Then doCreateDatabaseFile(defaultDB)
                doAddDBToGlobalObject(LocalAppDataFolder, EZFP_DEFAULT_DATABASE)
                saveDatabasesToConfig()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Adds or replaces the entry of a database; dbpath is its folder, dbname its file name.</summary>
    Public Sub doAddDBToGlobalObject(ByVal dbpath As String, ByVal dbname As String)
        Dim newDB As New ezfpDatabases
        newDB.path = addSlash(dbpath.Trim)
        newDB.dbname = dbname.Trim
        If g_ezfpDatabases.ContainsKey(newDB.dbname) Then g_ezfpDatabases.Remove(newDB.dbname)
        g_ezfpDatabases.Add(newDB.dbname, newDB)
    End Sub

    Public Sub saveDatabasesToConfig()
        Try
            Dim dbList As New List(Of String)
            For Each d As ezfpDatabases In g_ezfpDatabases.Values
                dbList.Add(d.path & d.dbname)
            Next
            File.WriteAllLines(getDatabaseListFile(), dbList.ToArray)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when a database with the same file name is listed already: sdb is a full path, or only a
    ''' file name when isFileName is set. The list is keyed by file name, so names must be unique.
    ''' </summary>
    Public Function doesDatabaseAlreadyExist(ByVal sdb As String, ByVal isFileName As Boolean) As Boolean
        Dim sName As String = If(isFileName, sdb, splitFileAndPath(sdb, False)).Trim
        For Each d As ezfpDatabases In g_ezfpDatabases.Values
            If LCase(d.dbname).Equals(LCase(sName)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The database saved as the user's default (My.Settings.defaultUserDatabase, a file name) if
    ''' it is listed, else the first listed database.
    ''' </summary>
    Private Function getDefaultDatabase() As String
        If g_ezfpDatabases.Count = 0 Then doInitDatabases()
        For Each d As ezfpDatabases In g_ezfpDatabases.Values
            If LCase(d.dbname).Equals(LCase(My.Settings.defaultUserDatabase)) Then Return d.path & d.dbname
        Next
        For Each d As ezfpDatabases In g_ezfpDatabases.Values
            Return d.path & d.dbname
        Next
        Return ""
    End Function

#End Region

#Region "Create, switch, backup, compact"

    ''' <summary>Writes a new empty database file from the mmvdb template (a zip holding mmvdb.sdf).</summary>
    Private Function doCreateDatabaseFile(ByVal dbFile As String) As Boolean
        Try
            Using ms As New MemoryStream(My.Resources.mmvdb)
                Using zip1 As ZipFile = ZipFile.Read(ms)
                    Using fs As New FileStream(dbFile, FileMode.CreateNew)
                        zip1("mmvdb.sdf").Extract(fs)
                    End Using
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks for a name and makes a new empty database of that name in the program's data folder,
    ''' then lists it. refreshDBList rebuilds the list of frmDatabase.
    ''' </summary>
    Public Sub doCreateNewDB(ByVal refreshDBList As Boolean)
        Dim strName As String = frmEZFPMessageBox.showEZFPInputBox("New database name:", "New database", "", vbInformation, vbOKCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        If IsNothing(strName) OrElse strName.Trim.Length = 0 Then Exit Sub

        ' Example: "Movies" becomes "Movies.sdf".
        strName = stripInvalidFileChars(strName.Trim, True, True) & ".sdf"
        Dim strFile As String = addSlash(LocalAppDataFolder) & strName

        If doesDatabaseAlreadyExist(strName, True) OrElse File.Exists(strFile) Then
            frmEZFPMessageBox.showEZFPMsgBox("Database already exists.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        If doCreateDatabaseFile(strFile) Then
            doAddDBToGlobalObject(LocalAppDataFolder, strName)
            saveDatabasesToConfig()
            If refreshDBList Then frmDatabase.initMyDatabases()

            frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & strName & "</b> has been created", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            frmEZFPMessageBox.showEZFPMsgBox("Error creating database!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Shows frmDatabase. When another database is chosen it becomes the user's default; with
    ''' restart the program restarts on it, otherwise ezfpDBName is set for connectDatabase (start-up).
    ''' </summary>
    Public Sub switchEZFPDatabase(Optional ByVal restart As Boolean = True)
        If ezfpDBName.Trim.Length = 0 Then ezfpDBName = getDefaultDatabase()

        frmDatabase.initDBList()
        If frmDatabase.ShowDialog() = DialogResult.OK Then
            Dim newDB As String = frmDatabase.selectedDB
            If newDB.Trim.Length > 0 AndAlso File.Exists(newDB) AndAlso Not LCase(newDB).Equals(LCase(ezfpDBName)) Then
                My.Settings.defaultUserDatabase = splitFileAndPath(newDB, False)
                My.Settings.Save()
                If restart Then
                    cleanupAndUnload("1", False)
                Else
                    ezfpDBName = newDB
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks an .sdf file, lists it and restarts the program on it. With confirm the user is asked
    ''' first.
    ''' </summary>
    Public Sub doOpenDBFile(ByVal confirm As Boolean)
        Using ofd As New OpenFileDialog
            ofd.Title = "Open database"
            ofd.Filter = "EazyFlixPix Database|*.sdf"
            ofd.DefaultExt = "sdf"
            ofd.InitialDirectory = LocalAppDataFolder
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub

            Dim sFile As String = ofd.FileName
            Dim sName As String = splitFileAndPath(sFile, False)
            If LCase(sFile).Equals(LCase(ezfpDBName)) Then Exit Sub

            If g_ezfpDatabases.ContainsKey(sName) Then
                ' The list is keyed by file name, so a second file of that name cannot be listed.
                If Not LCase(g_ezfpDatabases(sName).path & sName).Equals(LCase(sFile)) Then
                    frmEZFPMessageBox.showEZFPMsgBox("Database already exists.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    Exit Sub
                End If
            Else
                doAddDBToGlobalObject(splitFileAndPath(sFile, True), sName)
                saveDatabasesToConfig()
            End If

            If confirm AndAlso frmEZFPMessageBox.showEZFPMsgBox("Open database <b>" & sName & "</b>?" & vbCrLf & vbCrLf & "EazyFlixPix will restart.", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) <> vbYes Then
                Exit Sub
            End If

            My.Settings.defaultUserDatabase = sName
            My.Settings.Save()
            cleanupAndUnload("1", False)
        End Using
    End Sub

    ''' <summary>
    ''' Copies a database file to backup\&lt;name&gt;_&lt;date&gt;_&lt;time&gt;.sdf in the program's data folder.
    ''' From frmDatabase its backup options apply: custom images are first stored in the database in
    ''' use, and the copy is compacted.
    ''' </summary>
    Public Sub doBackupDatabase(ByVal dbFile As String, ByVal showMessage As Boolean, ByVal frm As Form)
        If Not File.Exists(dbFile) Then
            frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & splitFileAndPath(dbFile, False) & "</b> not found", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        Dim isInUse As Boolean = LCase(dbFile).Equals(LCase(ezfpDBName))
        Dim backupImages As Boolean = False
        Dim compactBackup As Boolean = False
        If TypeOf frm Is frmDatabase Then
            backupImages = CType(frm, frmDatabase).chkBackupImages.Checked
            compactBackup = CType(frm, frmDatabase).chkBackupCompact.Checked
        End If

        Dim backupFolder As String = addSlash(LocalAppDataFolder) & "backup"
        Dim backupFile As String = addSlash(backupFolder) & Path.GetFileNameWithoutExtension(dbFile) & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".sdf"
        If Not IsNothing(frm) Then frm.Cursor = Cursors.WaitCursor
        Try
            If isInUse AndAlso backupImages Then
                doBackupCustomVideoThumbnailImages(frm, False)
                doBackupTagImages(frm, False)
            End If

            ' The file is copied with its connection closed, so everything written is in the file.
            If isInUse Then
                saveDBConn(True, False, False, False)
                db.Connection.Close()
            End If
            Directory.CreateDirectory(backupFolder)
            File.Copy(dbFile, backupFile)

            If compactBackup Then doCompactDatabaseFile(backupFile)

            If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
            If showMessage Then
                frmEZFPMessageBox.showEZFPMsgBox("Database has been backed up to <b>" & backupFile & "</b>", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        Catch ex As Exception
            If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
            frmEZFPMessageBox.showEZFPMsgBox("Error backing up database!" & vbCrLf & vbCrLf & ex.Message, vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks, then compacts a database file. isInUse: the file is the database in use, whose
    ''' connection is closed for the time of the compaction.
    ''' </summary>
    Public Sub doPromptCompactDB(ByVal dbFile As String, ByVal isInUse As Boolean)
        If Not File.Exists(dbFile) Then
            frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & splitFileAndPath(dbFile, False) & "</b> not found", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        If frmEZFPMessageBox.showEZFPMsgBox("Compact database <b>" & splitFileAndPath(dbFile, False) & "</b>?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            Dim sizeBefore As Long = New FileInfo(dbFile).Length
            Cursor.Current = Cursors.WaitCursor
            If isInUse AndAlso Not IsNothing(db) Then
                saveDBConn(True, False, False, False)
                db.Connection.Close()
            End If

            Dim bRet As Boolean = doCompactDatabaseFile(dbFile)

            If isInUse Then doOpenDBEntities(db, True)
            Cursor.Current = Cursors.Default

            If bRet Then
                frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & splitFileAndPath(dbFile, False) & "</b> has been compacted" & vbCrLf & vbCrLf & convertNumbertoData(sizeBefore) & " -> " & convertNumbertoData(New FileInfo(dbFile).Length), vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Else
                frmEZFPMessageBox.showEZFPMsgBox("Error compacting database!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a database file without its free space. The SQL CE stand-in keeps databases in
    ''' SQLite, whose engine does this with VACUUM.
    ''' </summary>
    Private Function doCompactDatabaseFile(ByVal dbFile As String) As Boolean
        Try
            Using conn As New SqlCeConnection(getDBConnectionString(dbFile))
                conn.Open()
                Using cmd As New SqlCeCommand("VACUUM", conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub showDatabaseLockedMessage()
        frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & splitFileAndPath(ezfpDBName, False) & "</b> is read-only and cannot be changed.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
    End Sub

#End Region

#Region "Custom images"

    ''' <summary>Stores the custom video thumbnails of the cache files in the database in use.</summary>
    Public Sub doBackupCustomVideoThumbnailImages(ByVal frm As Form, ByVal showMessage As Boolean)
        If Not IsNothing(frm) Then frm.Cursor = Cursors.WaitCursor
        Try
            g_VideoThumbnailTools.doBackupCustomVideoThumbnails()
        Catch ex As Exception
        End Try
        If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
        If showMessage Then
            frmEZFPMessageBox.showEZFPMsgBox("Custom video thumbnails have been backed up to the database.", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>Puts the custom video thumbnails stored in the database back into the cache files.</summary>
    Public Sub doRestoreCustomVideoThumbnailImages(ByVal frm As Form)
        If Not IsNothing(frm) Then frm.Cursor = Cursors.WaitCursor
        Try
            g_VideoThumbnailTools.doRestoreCustomVideoThumbnails()
        Catch ex As Exception
        End Try
        If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores every tag image (tag_images\&lt;category&gt;\&lt;file&gt;) in the tagimages table of the
    ''' database in use, replacing what was stored before.
    ''' </summary>
    Public Sub doBackupTagImages(ByVal frm As Form, ByVal showMessage As Boolean)
        If Not Directory.Exists(LocalAppTagImageFolder) Then Exit Sub
        If Not IsNothing(frm) Then frm.Cursor = Cursors.WaitCursor
        Try
            If Not doesTableExist("tagimages") Then ExecSQL("CREATE TABLE tagimages (category nvarchar(255), filename nvarchar(255), img image)")
            ExecSQL("DELETE tagimages")
            For Each sFolder As String In Directory.GetDirectories(LocalAppTagImageFolder)
                For Each sFile As String In Directory.GetFiles(sFolder)
                    ExecSQL("INSERT INTO tagimages (category, filename, img) VALUES ({0}, {1}, {2})", Path.GetFileName(sFolder), Path.GetFileName(sFile), File.ReadAllBytes(sFile))
                Next
            Next
        Catch ex As Exception
        End Try
        If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
        If showMessage Then
            frmEZFPMessageBox.showEZFPMsgBox("Tag images have been backed up to the database.", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>Writes the tag images stored by doBackupTagImages back to tag_images, over the files there.</summary>
    Public Sub doRestoreTagImages(ByVal frm As Form)
        If Not doesTableExist("tagimages") Then Exit Sub
        If Not IsNothing(frm) Then frm.Cursor = Cursors.WaitCursor
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT * FROM tagimages", conn)
                    Using dr As SqlCeDataReader = cmd.ExecuteReader()
                        While dr.Read
                            Try
                                If Not IsDBNull(dr.Item("img")) Then
                                    Dim sFolder As String = LocalAppTagImageFolder & "\" & dr.Item("category")
                                    If Not Directory.Exists(sFolder) Then Directory.CreateDirectory(sFolder)
                                    File.WriteAllBytes(sFolder & "\" & dr.Item("filename"), dr.Item("img"))
                                End If
                            Catch ex As Exception
                            End Try
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        If Not IsNothing(frm) Then frm.Cursor = Cursors.Default
    End Sub

#End Region

    ''' <summary>
    ''' Ends the program: the database and the thumbnail cache files are closed and the tray icon
    ''' removed. restart "1" starts the program again, "3" starts the updater (PriveVan.exe -update).
    ''' closeMainForm closes frmMain first, so it saves its window state.
    ''' </summary>
    Public Sub cleanupAndUnload(ByVal restart As String, Optional ByVal closeMainForm As Boolean = True)
        ' The main window's state and place are kept as closing it keeps them (frmMain_FormClosing).
        Try
            If bLoadInitComplete AndAlso Application.OpenForms.OfType(Of frmMain).Any Then
                saveFormPositions()
                If hasMainContainer Then frmMain.saveFormProps()
            End If
        Catch ex As Exception
        End Try

        ' Timers and workers stop at 99.
        g_ApplicationExit = 99

        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If TypeOf f Is frmMain Then
                Try
                    If closeMainForm Then f.Close()
                    CType(f, frmMain).unloadTray()
                Catch ex As Exception
                End Try
            End If
        Next

        Try
            If Not IsNothing(g_VideoThumbnailTools) Then g_VideoThumbnailTools.Dispose()
        Catch ex As Exception
        End Try

        ' After a started run the folder cache is kept for the next start (MainStartup).
        Try
            If bLoadInitComplete Then
                doSetMediaFolderCache()
                frmMain.doSaveSidebarPanelSettings()
                setConfigValueByParam("applifecycle", "1", Nothing, False, True)
            End If
        Catch ex As Exception
        End Try

        Try
            If Not IsNothing(db) Then
                db.SaveChanges()
                db.Connection.Close()
                db.Dispose()
            End If
        Catch ex As Exception
        End Try

        Try
            My.Settings.Save()
        Catch ex As Exception
        End Try

        Try
            Select Case restart
                Case "1"
                    Process.Start(Application.ExecutablePath, "-restart")
                Case "3"
                    Process.Start(getNativePath(addSlash(Application.StartupPath) & "PriveVan.exe"), "-update")
            End Select
        Catch ex As Exception
        End Try

        End
    End Sub

End Module
