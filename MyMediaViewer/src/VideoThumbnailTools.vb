' Keeps a cache of video thumbnails in one or more SQL Server Compact database files in the cache
' root, and writes JPEG copies to a local folder. The constructor starts a background thread that
' finds or extracts these files and opens one connection per file into _myConn. Every public
' method first calls ensureConnection, which blocks until that thread ends. Lookups search the
' connections in array order and stop at the first matching row. Inserts go to the last
' connection, after validateCacheDBSize has rolled over to a fresh file if the current one reached
' _myMaxDBSize; getVideoThumbnail rebuilds a missing JPEG from the stored image bytes.
Imports System.Data.EntityClient
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Threading
Imports Ionic.Zip
Imports Microsoft.VisualBasic.Devices
Imports System.Linq
Public Class VideoThumbnailTools
    Implements IDisposable
    ''' <summary>
    ''' Holds the result of the last doConnectDB call made by doInitializeMe, which overwrites it on
    ''' each loop pass; it is set back to False on any exception there.
    ''' </summary>
    Private _init As Boolean = False
    Private _myConnectionString As String = ""
    Private _myDBName As String = "ezfp_video_thumbnails"
    ''' <summary>
    ''' Count of matching .sdf files in the cache root; doConnectDB sizes _myConn from it, and
    ''' addNewThumbnail writes to _myConn(_myTotalDBs - 1).
    ''' </summary>
    Private _myTotalDBs As Integer = 0
    ''' <summary>
    ''' Path of the first database file below the size limit, set by doSetValidCacheDB; it stays
    ''' empty at startup if every file is full.
    ''' </summary>
    Private _myDBFullPath As String = ""
    ''' <summary>
    ''' Size in bytes at which a database file counts as full, so the next insert triggers
    ''' extraction of a new file.
    ''' </summary>
    Private _myMaxDBSize As Long = 4000000000
    Private myLocalCacheFolder As String = LocalAppDataTempFolder

    ''' <summary>
    ''' One open connection per database file, indexed in file enumeration order; doCloseDB sets it
    ''' to Nothing.
    ''' </summary>
    Private _myConn() As SqlCeConnection
    ''' <summary>
    ''' Shared by getVideoThumbnail, deleteThumbnail, updateThumbnailVideoname and _ExecSQL.
    ''' SyncLock is reentrant on one thread, so deleteThumbnail can call _ExecSQL while holding it.
    ''' </summary>
    Private _mySyncLock As New Object()

    Dim _mythreadLoadingProcesses As Thread
    ''' <summary>
    ''' Never reset to False, so after the first successful check ensureConnection returns at once.
    ''' </summary>
    Private isConnected As Boolean = False

    ''' <summary>
    ''' Construction returns immediately while the database work runs on the thread, so _myConn must
    ''' not be touched before ensureConnection.
    ''' </summary>
    Sub New()
        _mythreadLoadingProcesses = New Thread(New ThreadStart(AddressOf doInitializeMe))
        _mythreadLoadingProcesses.Start()
    End Sub

    ''' <summary>
    ''' Polls every 200 ms until the initialization thread has ended, then marks the instance
    ''' connected whatever _init holds, so the wait happens once per instance.
    ''' </summary>
    Private Sub ensureConnection()
        If isConnected = False Then
            If _mythreadLoadingProcesses.IsAlive = True Then
                Do While _mythreadLoadingProcesses.IsAlive = True
                    SleepWithDoEvents(200, False)
                Loop
            End If
            isConnected = True
        End If
    End Sub

    ''' <summary>
    ''' Built from the ID alone; ID "42" gives "&lt;clip folder&gt;\videothumbnail_42.jpg".
    ''' deleteThumbnail removes this file.
    ''' </summary>
    Public Function getVideoThumbnailClipNameById(ByRef ID As String) As String
        Return addSlash(ezfpVideoClipFolder) & "videothumbnail_" & ID & ".jpg"
    End Function

    ''' <summary>
    ''' Starts from the cache path for the ID. With checkIfExists and a non-empty existing-thumbnail
    ''' setting, it looks for a thumbnail beside the video; if one is found, isCustom comes back
    ''' True and either that path is returned or, with renameExisting, the file is moved aside and
    ''' the cache path is kept. A caller passing isCustom already True also skips the placeholder
    ''' step.
    ''' </summary>
    Public Function getVideoThumbnailNameById(ByRef videoname As String, ByRef ID As String, Optional checkIfExists As Boolean = False, Optional ByRef isCustom As Boolean = False, Optional renameExisting As Boolean = False, Optional ByVal bypassPlaceHolder As Boolean = False) As String
        Dim vthumb As String = ""
        vthumb = addSlash(myLocalCacheFolder) & "videothumbnail_" & ID & ".jpg"

        If checkIfExists = True Then
            If g_videoDisplayObject.txtExistingThumb <> "" Then
                Dim existingVideoThumbnail As String = getExistingVideoThumbnailName(videoname)
                If existingVideoThumbnail.Length > 0 Then
                    isCustom = True
                    If renameExisting = True Then
                        ' The moved file stays in its folder under a name of "OLD_", the current
                        ' time with invalid characters stripped and spaces made underscores, "_",
                        ' then the original name.
                        File.Move(existingVideoThumbnail, Path.Combine(Path.GetDirectoryName(existingVideoThumbnail), "OLD_" & stripInvalidFileChars(Now.ToString, False, False).Replace(" ", "_") & "_" & Path.GetFileName(existingVideoThumbnail)))
                    Else
                        vthumb = existingVideoThumbnail
                    End If
                End If
            End If
        End If
        ' When bypassPlaceHolder is True or checkIfExists is False, the returned path may name a
        ' file that does not exist yet.
        If (bypassPlaceHolder = False) Then
            If isCustom = False Then
                If checkIfExists = True Then
                    If System.IO.File.Exists(vthumb) = False Then
                        vthumb = getThumbnailPlaceholder(videoname)
                    End If
                End If
            End If
        End If

        Return vthumb
    End Function

    ''' <summary>
    ''' MP3 files get the MP3 image; other files get the placeholder while bRefreshingMovies is set,
    ''' otherwise the "none" image.
    ''' </summary>
    Private Function getThumbnailPlaceholder(ByRef videoname As String) As String
        Dim ret As String = ""
        If isMP3File(videoname) = True Then
            ret = EZFP_THUMBNAIL_MP3_LOCAL
        Else
            If bRefreshingMovies = True Then
                ret = EZFP_THUMBNAIL_PLACEHOLDER
            Else
                ret = EZFP_THUMBNAIL_NONE
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' A custom thumbnail beside the video wins and is measured from the file without querying the
    ''' databases. Otherwise the first row for videoname across the connections supplies the custom
    ''' flag and stored size. Rows are matched by video name only, not by ID. With no row, exists
    ''' stays False and thumbnail keeps the first lookup's result, which may be a placeholder.
    ''' </summary>
    Public Function getMyThumbnailObject(ByRef videoname As String, ByRef ID As String) As myVideoThumbnailObject
        ensureConnection()
        Dim myobj As New myVideoThumbnailObject
        Dim iscustom As Boolean = False
        myobj.ID = ID
        myobj.videoname = videoname
        ' iscustom is passed ByRef so it returns True when an existing thumbnail beside the video
        ' was found.
        myobj.thumbnail = getVideoThumbnailNameById(videoname, ID, True, iscustom, False, False)
        If iscustom = True Then
            getPictureDimensions(myobj.thumbnail, myobj.width, myobj.height, Nothing)
            doCalculateCustomVideoThumbnailDimension(myobj.thumbnail, myobj.width, myobj.height)
            myobj.exists = True
            myobj.isCustom = True
            myobj.useDefaultExisting = True
            Return myobj
        End If

        myobj.exists = False
        Try
            For Each dbconn As SqlCeConnection In _myConn
                Using cmd As New SqlCeCommand("SELECT * FROM thumbnails WHERE video = @video", dbconn)
                    cmd.Parameters.Add("@video", SqlDbType.NVarChar).Value = videoname
                    Using dr As SqlCeResultSet = cmd.ExecuteResultSet(0)
                        Dim valid As Boolean = False
                        Do While dr.Read
                            Try
                                myobj.exists = True
                                ' checkIfExists is False here, so this is the plain cache path
                                ' even when the JPEG is not on disk yet; getVideoThumbnail can
                                ' rebuild it from the row.
                                myobj.thumbnail = getVideoThumbnailNameById(videoname, ID, False, False, False, False)
                                myobj.isCustom = dr.Item("custom")
                                myobj.width = dr.Item("width")
                                myobj.height = dr.Item("height")
                            Catch ex As Exception

                            End Try
                            ' Only the first matching row of each database is read. exists is
                            ' already True even if a column read throws, so the outer loop still
                            ' stops.
                            Exit Do
                        Loop
                    End Using
                End Using
                ' Earlier databases in _myConn take precedence over later ones.
                If (myobj.exists = True) Then Exit For
            Next

        Catch ex As Exception
        End Try
        Return myobj
    End Function

    ''' <summary>
    ''' Returns the custom flag of the first row found across the databases, or False when no row
    ''' exists. Query errors are not caught here and reach the caller.
    ''' </summary>
    Public Function isCustomThumbnail(ByRef videoname As String) As Boolean
        ensureConnection()
        Dim customImg As Boolean = False
        Dim valid As Boolean = False

        For Each dbconn As SqlCeConnection In _myConn
            Using cmd As New SqlCeCommand("SELECT * FROM thumbnails WHERE video = @video", dbconn)
                cmd.Parameters.Add("@video", SqlDbType.NVarChar).Value = videoname
                Using dr As SqlCeResultSet = cmd.ExecuteResultSet(0)

                    Do While dr.Read
                        Try
                            valid = True
                            customImg = dr.Item("custom")
                        Catch ex As Exception
                        End Try
                        Exit Do
                    Loop
                End Using
            End Using

            If (valid = True) Then Exit For
        Next
        Return customImg

    End Function

    ''' <summary>
    ''' Uses inthumbname if given, else the cache path. If that file exists it is returned as is;
    ''' otherwise the first row with image bytes is decoded and saved as JPEG there. A blank result
    ''' becomes the placeholder unless bypassBlankCheck is set. The lock keeps two threads from
    ''' writing the same file at once.
    ''' </summary>
    Public Function getVideoThumbnail(ByRef videoname As String, ByRef ID As String, Optional bypassBlankCheck As Boolean = False, Optional inthumbname As String = "") As String
        ensureConnection()
        SyncLock _mySyncLock
            Dim img As String = ""
            Dim thumbname As String = ""

            If (inthumbname.Trim.Length > 0) Then
                thumbname = inthumbname
            Else
                thumbname = getVideoThumbnailNameById(videoname, ID, False, False, False, False)
            End If

            If System.IO.File.Exists(thumbname) = False Then
                For Each dbconn As SqlCeConnection In _myConn
                    Using cmd As New SqlCeCommand("SELECT * FROM thumbnails WHERE video = @video", dbconn)
                        cmd.Parameters.Add("@video", SqlDbType.NVarChar).Value = videoname
                        Using dr As SqlCeResultSet = cmd.ExecuteResultSet(0)
                            Dim valid As Boolean = False
                            Do While dr.Read
                                Try
                                    If IsDBNull(dr.Item("img")) = False Then
                                        Dim imageData As Byte() = dr.Item("img")
                                        Using ms As New MemoryStream(imageData)
                                            Using stream As Image = System.Drawing.Image.FromStream(ms)
                                            If IsNothing(stream) = False Then
                                                Dim myImageCodecInfo As Imaging.ImageCodecInfo
                                                myImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                                                Using myEncoderParameters As New Imaging.EncoderParameters(1)
                                                    myEncoderParameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, 100L)
                                                    saveJpegToFile(stream, thumbname)
                                                    ' img is set only if the file is really on disk, so
                                                    ' a failed save leaves it empty and the next
                                                    ' database is tried.
                                                    If System.IO.File.Exists(thumbname) = True Then
                                                        img = thumbname
                                                    End If
                                                End Using
                                            End If
                                            End Using
                                        End Using
                                    End If
                                Catch ex As Exception

                                End Try
                                Exit Do
                            Loop
                        End Using
                    End Using
                    ' Stops at the first database whose row produced a file.
                    If (img.Trim.Length > 0) Then Exit For
                Next
            Else
                img = thumbname
            End If
            If (bypassBlankCheck = False) Then
                If (img = "") Then img = getThumbnailPlaceholder(videoname)
            End If
            Return img
        End SyncLock
    End Function
    ''' <summary>
    ''' Returns width in X and height in Y, starting from (0,0). If the Bitmap load fails or yields
    ''' a zero side, getPictureDimensions fills them in instead.
    ''' </summary>
    Private Function getImageDimensions(ByRef img As String) As Point
        Dim x As New Point
        With x
            .X = 0
            .Y = 0
        End With
        Try
            Using t As New System.Drawing.Bitmap(img)
                x.X = t.Width
                x.Y = t.Height
            End Using
        Catch ex As Exception

        End Try
        If (x.X = 0 Or x.Y = 0) Then
            getPictureDimensions(img, x.X, x.Y, Nothing)
        End If
        Return x
    End Function
    ''' <summary>
    ''' Example: one file ezfp_video_thumbnails1.sdf at 4,100,000,000 bytes. The extraction names
    ''' the new file ezfp_video_thumbnails2.sdf and recounts to 2, doSetValidCacheDB selects it, and
    ''' doConnectDB with -1 opens it into slot 1, the slot addNewThumbnail writes to.
    ''' </summary>
    Private Sub validateCacheDBSize()
        ensureConnection()
        Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(_myDBFullPath)
        If fi.Length >= _myMaxDBSize Then
            '// need to extract new one
            doExtractNewCacheDB()
            doSetValidCacheDB()
            If (_myDBFullPath.Trim.Length > 0) Then
                doConnectDB(_myDBFullPath, -1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Example: "C:\Movies\Trip.mp4" with folder "C:\Movies" gives "C:\Movies\Trip_thumb.jpg". Any
    ''' old file there is deleted first, because CopyFile without overwrite fails when the target
    ''' exists.
    ''' </summary>
    Public Function generateVideoThumbnailName(_videoname As String, _folder As String)
        Dim _thumbname As String = Path.Combine(_folder, stripInvalidFileChars(Path.GetFileNameWithoutExtension(_videoname), False, False) & "_thumb.jpg")
        KillFiles(_thumbname, False)
        Return _thumbname
    End Function
    ''' <summary>
    ''' Returns True when a row was inserted or one already existed for videoname. Returns False for
    ''' a missing thumbnail file, a blank name, an insert touching no row, or an exception. Existing
    ''' rows are never updated, so changing the custom flag needs deleteThumbnail first, as
    ''' doRestoreCustomVideoThumbnails does.
    ''' </summary>
    Public Function addNewThumbnail(ByRef videoname As String, ByRef ID As String, ByRef thumbnail As String, bCustomThumb As Boolean, Optional exportToVideoFolder As Boolean = False) As Boolean
        ensureConnection()
        Dim bRet As Boolean = False
        Try
            If (System.IO.File.Exists(thumbnail) And videoname.Trim.Length > 0) Then
                If doesThumbnailExistInDB(videoname) = False Then
                    ' The copy beside the video needs both the argument and the display setting,
                    ' is skipped for MP3 files, and its failures do not stop the insert.
                    If (exportToVideoFolder = True And g_videoDisplayObject.chkGenerateThumbnailInVideoFolder = True) Then
                        Try
                            If (isMP3File(videoname) = False) Then
                                Dim _genFile As String = generateVideoThumbnailName(videoname, Path.GetDirectoryName(videoname))
                                My.Computer.FileSystem.CopyFile(thumbnail, _genFile)
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    ' Must run before the insert so that the last connection points at a file
                    ' below the size limit.
                    validateCacheDBSize()

                    Dim dim_ As Point = getImageDimensions(thumbnail)
                    Dim ins As Integer
                    Dim imageByteArray As Byte() = convertImageToByteArray(thumbnail)
                    ' If the image cannot be converted, the row is still stored with its size but
                    ' a NULL img, so getVideoThumbnail cannot rebuild its JPEG later.
                    If IsNothing(imageByteArray) Then
                        ins = _ExecSQL("INSERT INTO thumbnails (video, width, height, custom) values (@0, @1, @2, @3)", _myConn(_myTotalDBs - 1), videoname, dim_.X, dim_.Y, bCustomThumb)
                    Else
                        ins = _ExecSQL("INSERT INTO thumbnails (video, width, height, custom, img) values (@0, @1, @2, @3, @4)", _myConn(_myTotalDBs - 1), videoname, dim_.X, dim_.Y, bCustomThumb, imageByteArray)
                    End If
                    imageByteArray = Nothing

                    If ins > 0 Then bRet = True
                Else
                    bRet = True
                End If
            End If
        Catch ex As Exception
            bRet = False
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Reads custom rows from the thumbnails table reached through db's store connection. For each
    ''' row whose video name maps to a movie ID and has image bytes, it clears the current cache
    ''' entries and files, writes the stored image as the cache JPEG, and adds a custom row again.
    ''' Errors are caught per row, so one bad row does not stop the rest.
    ''' </summary>
    Public Sub doRestoreCustomVideoThumbnails()
        ensureConnection()
        Using dbconn As New SqlCeConnection()
            dbconn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Dim sql As String = "SELECT * FROM thumbnails WHERE custom = @custom"
            Using cmd As New SqlCeCommand(sql, dbconn)
                cmd.Parameters.Add("@custom", SqlDbType.Bit).Value = True
                dbconn.Open()
                ' SqlCeResultSet derives from SqlCeDataReader, so the result set can be held in
                ' this variable.
                Using dr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                    Do While dr.Read
                        Try
                            Dim _vFull As String = dr.Item("video")
                            If (_vFull.Trim.Length > 0) Then
                                ' Rows whose video name gives no movie ID are skipped, since the
                                ' cache file name depends on the ID.
                                Dim _mID As String = getMovieIDByName(splitFileAndPath(_vFull, True), splitFileAndPath(_vFull, False))
                                If (_mID.Trim.Length > 0) Then
                                    If Not IsDBNull(dr.Item("img")) Then
                                        Dim imageData As Byte() = dr.Item("img")
                                        Using ms As New MemoryStream(imageData)
                                            Using stream As Image = System.Drawing.Image.FromStream(ms)
                                            Dim _tn As String = getVideoThumbnailNameById(_vFull, _mID, False, False, False, False)
                                            ' Runs before the save: deleteThumbnail deletes the
                                            ' cache JPEG at _tn and the rows for the video. The
                                            ' freshly written file therefore survives, and
                                            ' addNewThumbnail finds no row and inserts one.
                                            deleteThumbnail(_vFull, _mID)
                                            If IsNothing(stream) = False Then
                                                Dim myImageCodecInfo As Imaging.ImageCodecInfo
                                                myImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                                                Using myEncoderParameters As New Imaging.EncoderParameters(1)
                                                    myEncoderParameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, 100L)
                                                    saveJpegToFile(stream, _tn)
                                                End Using
                                            End If
                                            ' If no file was written at _tn, addNewThumbnail
                                            ' returns False without inserting.
                                            addNewThumbnail(_vFull, _mID, _tn, True, False)
                                            End Using
                                        End Using
                                    End If
                                End If

                            End If
                        Catch ex As Exception
                        End Try
                    Loop

                End Using
            End Using
            dbconn.Close()
        End Using


    End Sub
    ''' <summary>
    ''' Makes sure the thumbnails table and its video index exist and clears the custom rows there.
    ''' It then copies every custom row that has image bytes from each cache database through
    ''' ExecSQL; per-row errors are skipped.
    ''' </summary>
    Public Sub doBackupCustomVideoThumbnails()
        ensureConnection()
        If doesTableExist("thumbnails") = False Then ExecSQL("CREATE TABLE thumbnails (video nvarchar (500) NOT NULL, width int, height int, custom bit, img image)")
        If doesIndexExist("thumbnails", "idx_video") = False Then createIndex("thumbnails", "idx_video", "video", True)
        ' Clearing first makes each run replace the earlier copy instead of adding duplicates to
        ' it.
        ExecSQL("DELETE thumbnails WHERE custom = {0}", True)
        For Each dbconn As SqlCeConnection In _myConn
            Using cmd As New SqlCeCommand("SELECT * FROM thumbnails WHERE custom = @custom", dbconn)
                cmd.Parameters.Add("@custom", SqlDbType.Bit).Value = True
                Using dr As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                    Do While dr.Read
                        Try
                            If Not IsDBNull(dr.Item("img")) Then
                                ' Rows without image bytes are left out, since the restore can
                                ' only rebuild thumbnails from img.
                                ExecSQL("INSERT INTO thumbnails (video, width, height, custom, img) values ({0}, {1}, {2}, {3}, {4})", dr.Item("video"), dr.Item("width"), dr.Item("height"), dr.Item("custom"), dr.Item("img"))
                            End If
                        Catch ex As Exception
                        End Try
                    Loop
                End Using
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Deletes the rows for videoname from every database, then the cache JPEG, the clip thumbnail
    ''' and the ID-named file under vcache. Any exception, including one from a missing connection,
    ''' is swallowed.
    ''' </summary>
    Public Sub deleteThumbnail(ByRef videoname As String, ByRef ID As String)
        ensureConnection()
        Try
            SyncLock _mySyncLock
                For Each dbconn As SqlCeConnection In _myConn
                    _ExecSQL("DELETE FROM thumbnails WHERE video = @0", dbconn, videoname)
                Next
                KillFiles(getVideoThumbnailNameById(videoname, ID, False, False, False, False), False)
                KillFiles(getVideoThumbnailClipNameById(ID), False)
                KillFiles(ezfpCacheFolder & "\vcache\" & ID & ".jpg", False)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves existing rows to the new video name in every database; the cache JPEG path depends
    ''' only on the ID, so no file needs renaming. Errors are swallowed.
    ''' </summary>
    Public Sub updateThumbnailVideoname(ByRef oldvideoname As String, ByRef newvideoname As String)
        ensureConnection()
        Try
            SyncLock _mySyncLock
                For Each dbconn As SqlCeConnection In _myConn
                    _ExecSQL("UPDATE thumbnails SET video = @0 WHERE video = @1", dbconn, newvideoname, oldvideoname)
                Next
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' n is overwritten for each database, but the loop exits as soon as one count is positive, so
    ''' n after the loop is above zero only if some database has a custom row.
    ''' </summary>
    Public Function hasCustomThumbnails() As Boolean
        ensureConnection()
        Dim custom As Boolean
        Dim n As Integer = 0
        For Each dbconn As SqlCeConnection In _myConn
            Using cmd As New SqlCeCommand("SELECT count(*) FROM thumbnails WHERE custom = @custom", dbconn)
                cmd.Parameters.Add("@custom", SqlDbType.Bit).Value = True
                n = cmd.ExecuteScalar
            End Using
            If (n > 0) Then Exit For
        Next
        If n > 0 Then
            custom = True
        Else
            custom = False
        End If
        Return custom
    End Function
    ''' <summary>
    ''' A failing query leaves n at its last value, which is 0 because the loop would have exited on
    ''' a positive count, so errors read as "not in the database".
    ''' </summary>
    Private Function doesThumbnailExistInDB(ByRef videoname As String) As Boolean
        ensureConnection()
        Dim exists As Boolean
        Dim n As Integer = 0
        Try
            For Each dbconn As SqlCeConnection In _myConn
                Using cmd As New SqlCeCommand("SELECT count(*) FROM thumbnails WHERE video = @video", dbconn)
                    cmd.Parameters.Add("@video", SqlDbType.NVarChar).Value = videoname
                    n = cmd.ExecuteScalar
                End Using
                If (n > 0) Then Exit For
            Next

        Catch ex As Exception
        End Try

        If n > 0 Then
            exists = True
        Else
            exists = False
        End If
        Return exists
    End Function
    ''' <summary>
    ''' Runs one parameterized statement on the given connection under the shared lock;
    ''' addNewThumbnail treats a result above zero as success.
    ''' </summary>
    Private Function _ExecSQL(ByVal commandText As String, ByRef _conn As SqlCeConnection, ParamArray parameters() As Object) As Integer
        ensureConnection()
        SyncLock _mySyncLock
            Return execSQLOnConnection(commandText, _conn, parameters)
        End SyncLock
    End Function
    ''' <summary>
    ''' The count sets the numeric suffix of the next extracted file in doExtractNewCacheDB.
    ''' </summary>
    Private Sub doGetTotalCacheDBs()
        Dim dbs = From chkFile As String In SafeEnumerateFiles(ezfpCacheRoot, _myDBName & "*.sdf", SearchOption.TopDirectoryOnly)
        _myTotalDBs = dbs.Count
    End Sub
    ''' <summary>
    ''' Example: with 2 files counted, the extracted database becomes ezfp_video_thumbnails3.sdf and
    ''' the count becomes 3. The unsuffixed name is renamed away so that the next extraction, which
    ''' overwrites silently, cannot replace a database already in use.
    ''' </summary>
    Private Sub doExtractNewCacheDB()
        Dim _files As String = ezfpCacheRoot & _myDBName & ".zip"
        If File.Exists(_files) = False Then
            Dim fs As FileStream = New FileStream(_files, FileMode.Create)
            fs.Write(My.Resources.ezfp_video_thumbnails, 0, My.Resources.ezfp_video_thumbnails.Length)
            fs.Close()
            fs.Dispose()
        End If

        If File.Exists(_files) Then
            Using zip1 As ZipFile = ZipFile.Read(_files)
                zip1.ExtractAll(ezfpCacheRoot, ExtractExistingFileAction.OverwriteSilently)
            End Using
            If File.Exists(_files) Then Kill(_files)
        End If
        If File.Exists(ezfpCacheRoot & _myDBName & ".sdf") Then
            ' RenameFile takes a bare new name, so the file stays in the cache root.
            My.Computer.FileSystem.RenameFile(ezfpCacheRoot & _myDBName & ".sdf", _myDBName & (_myTotalDBs + 1).ToString & ".sdf")
            doGetTotalCacheDBs()
        End If
    End Sub
    ''' <summary>
    ''' Picks the first enumerated file smaller than _myMaxDBSize; if all are full, _myDBFullPath
    ''' keeps its previous value.
    ''' </summary>
    Private Sub doSetValidCacheDB()
        Dim dbs = From chkFile As String In SafeEnumerateFiles(ezfpCacheRoot, _myDBName & "*.sdf", SearchOption.TopDirectoryOnly)
        For Each d In dbs
            Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(d)
            If fi.Length < _myMaxDBSize Then
                _myDBFullPath = d
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes data plus a line break, deleting an existing file first unless appending. The
    ''' encoding is UTF-8, without BOM when noBOM is set. On an EncoderFallbackException it retries
    ''' with Encoding.Default; other errors are swallowed.
    ''' </summary>
    Public Shared Sub _QuickWriteFile(sfile As String, data As String, Optional append As Boolean = False, Optional noBOM As Boolean = False)
        Try
            If append = False Then
                ' Dir returns an empty string when nothing matches, so Kill runs only when the
                ' file exists.
                If Dir(sfile, FileAttribute.Normal) <> "" Then
                    Kill(sfile)
                End If
            End If

            Try
                Using objWriter As StreamWriter = New StreamWriter(sfile, append, If(noBOM, New System.Text.UTF8Encoding(False), System.Text.Encoding.UTF8))
                    objWriter.WriteLine(data)
                    objWriter.Close()
                End Using

            Catch ex As Text.EncoderFallbackException
                Using objWriter As StreamWriter = New StreamWriter(sfile, append, System.Text.Encoding.Default)
                    objWriter.WriteLine(data)
                    objWriter.Close()
                End Using
            Catch ex As Exception

            End Try
        Catch ex2 As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread. It makes sure at least one database file exists, selects a
    ''' non-full target and extracts another file if none qualifies, then opens every matching file.
    ''' isConnected is set only when all of this finished without an exception.
    ''' </summary>
    Private Sub doInitializeMe()
        Try
            If File.Exists(LocalAppDataFolder & "\_initVideoThumbnails.txt") Then Kill(LocalAppDataFolder & "\_initVideoThumbnails.txt")
            _init = False
            doGetTotalCacheDBs()
            If _myTotalDBs = 0 Then doExtractNewCacheDB()
            doSetValidCacheDB()
            If _myDBFullPath.Trim.Length = 0 Then
                doExtractNewCacheDB()
                doSetValidCacheDB()
            End If
            Dim dbs = From chkFile As String In SafeEnumerateFiles(ezfpCacheRoot, _myDBName & "*.sdf", SearchOption.TopDirectoryOnly)
            ' Connection slots follow file enumeration order; each doConnectDB call resizes
            ' _myConn to _myTotalDBs with ReDim Preserve, keeping earlier connections.
            For i As Integer = 0 To dbs.Count - 1
                _init = doConnectDB(dbs(i), i)
            Next
            isConnected = True
        Catch ex As Exception
            _init = False
        End Try
    End Sub
    ''' <summary>
    ''' After the array is cleared, a second call throws inside the For Each on Nothing, and the
    ''' catch makes it return quietly.
    ''' </summary>
    Private Sub doCloseDB()
        Try
            For Each dbconn As SqlCeConnection In _myConn
                If IsNothing(dbconn) = False Then
                    dbconn.Close()
                    dbconn.Dispose()
                End If
            Next
            _myConn = Nothing
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Builds the connection string from the main Entity Framework store connection: the part from
    ''' "Persist" onward is kept and "Data Source=&lt;dbpath&gt;;" is put in front. Returns False
    ''' when the file is missing or "Persist" is not found after the start.
    ''' </summary>
    Private Function doConnectDB(ByVal dbpath As String, Optional dbIdx As Integer = -1) As Boolean
        Dim bRet As Boolean = False
        If dbIdx = -1 Then dbIdx = _myTotalDBs - 1
        If File.Exists(dbpath) Then
            _myConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            _myConnectionString = _myConnectionString.Replace("2048;", "4091;")
            If _myConnectionString.IndexOf("Persist") > 0 Then
                _myConnectionString = "Data Source=" & dbpath & ";" & _myConnectionString.Substring(_myConnectionString.IndexOf("Persist"))
                ReDim Preserve _myConn(_myTotalDBs - 1)
                _myConn(dbIdx) = New SqlCeConnection(_myConnectionString)
                _myConn(dbIdx).Open()
                bRet = True
            End If

        End If

        Return bRet
    End Function
    Private disposedValue As Boolean

    ''' <summary>
    ''' doCloseDB runs only for an explicit Dispose; disposedValue makes later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                doCloseDB()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
