' Scans folders for .zip and .rar archives, opens each with SharpCompress, and either reports
' whether any of them holds image entries or extracts those images next to the archive.
' ImageArchiveSetting decides the bookkeeping. image_archive_main records processed archives by
' name and size, so unchanged ones are skipped on later scans, and image_archive_detail maps each
' extracted image to its archive. Under setting 4 the extracted files are temporary:
' DoToggleCleanUpArchiveFlag marks that cleanup is due, cleanupArchiveFiles deletes every file
' listed in the detail table, and extractImageFileFromArchive pulls a file back out on demand.
' Most methods swallow their errors, so callers see only the returned values.
Imports System.IO
Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.Archives
Imports SharpCompress.Readers
Imports System.Data.SqlServerCe

Public Class ImageArchiveTools
    ''' <summary>
    ''' Mode switch. 1 extracts without recording anything on success. 2 records each archive. 3
    ''' also deletes archives that held only images once they are extracted. 4 records each archive
    ''' and each extracted image, and enables later cleanup.
    ''' </summary>
    Public ImageArchiveSetting As Integer = 1
    ''' <summary>
    ''' When True, each archive extracts into a folder named after it beside the archive; when
    ''' False, files go straight into the archive's own folder.
    ''' </summary>
    Public CreateImageArchiveFolder As Boolean = True

    ''' <summary>
    ''' Returns True when any archive found has at least one entry whose extension is in the image
    ''' type list. In check-only mode it just reads entry lists and stops at the first such archive.
    ''' Otherwise it skips archives already recorded with the same name and size, extracts the
    ''' images of the rest, and may record or delete archives according to ImageArchiveSetting.
    ''' </summary>
    Public Function checkForImageArchives(inDirectory As String, soOptions As SearchOption, checkForImageArchiveOnly As Boolean) As Boolean
        Dim retVal As Boolean = False
        Dim archivetypes As String()
        Dim imagetypes As String()

        Try
            archivetypes = Split("*.zip;*.rar", ";")
            ' Turns the configured pattern list into bare extensions that match Path.GetExtension
            ' output; for example "*.JPG;*.png" becomes ".jpg" and ".png".
            imagetypes = Split(LCase(EZFP_IMAGE_FILE_TYPES).Replace("*", ""), ";")

            For Each archivetype As String In archivetypes
                Dim imgArchives = SafeEnumerateFiles(inDirectory, archivetype, soOptions).Select(Function(chkFile) chkFile)

                If imgArchives.Count > 0 Then
                    ' Archives to delete under setting 3, keyed by path so each is added once; it
                    ' is filled across all archives of one type and emptied by the deletion after
                    ' that type's loop.
                    Dim coll As New Collection

                    For Each imgArchive As String In imgArchives
                        Dim archivefileSize As Long = GetFileSize(imgArchive)
                        Dim imgArchiveExists As Boolean = True

                        If Not checkForImageArchiveOnly Then
                            ' True here means the archive is not yet in image_archive_main with
                            ' this exact size, so a changed archive with the same name is
                            ' processed again; in check-only mode every archive is examined.
                            imgArchiveExists = Not doesImageArchiveExistByNameAndFileSize(imgArchive, archivefileSize)
                        End If

                        If imgArchiveExists Then
                            ' The archive is recorded before it is opened, except in
                            ' check-only mode.
                            If Not checkForImageArchiveOnly Then
                                Select Case ImageArchiveSetting
                                    Case 2, 3
                                        insertArchiveMain(imgArchive, ImageArchiveSetting, archivefileSize)
                                    Case 4
                                        insertArchiveMain(imgArchive, ImageArchiveSetting, archivefileSize)
                                        DoToggleCleanUpArchiveFlag()
                                End Select
                            End If

                            Try

                                If Not checkForImageArchiveOnly Then
                                    frmMain.displayStatus("Extracting: " & imgArchive, False, -1, False)
                                End If

                                Dim archivehasnonimagefiles As Boolean
                                Dim archiveHasImageFiles As Boolean

                                Using archive As IArchive = ArchiveFactory.Open(imgArchive)
                                    archivehasnonimagefiles = False
                                    archiveHasImageFiles = False
                                    Dim ExtractionOptions As New ExtractionOptions()
                                    Dim extractpath As String = getExtractDirectory(imgArchive)

                                    ExtractionOptions.ExtractFullPath = True
                                    ' Files already on disk are still never rewritten, because the
                                    ' File.Exists check below skips writing their entries.
                                    ExtractionOptions.Overwrite = True

                                    For Each entry As IArchiveEntry In archive.Entries
                                        If Not entry.IsDirectory Then
                                            ' Archive keys may use forward slashes; converting
                                            ' them lets the key be joined with Windows paths and
                                            ' compared against the extract folder.
                                            Dim chkStr As String = entry.Key.Replace("/", "\")

                                            If imagetypes.Contains(Path.GetExtension(LCase(chkStr))) Then
                                                If checkForImageArchiveOnly Then
                                                    ' we just found out there are images, no need to check for more
                                                    retVal = True
                                                    Exit For
                                                Else
                                                    Dim imgfile As String = Path.Combine(extractpath, chkStr)

                                                    archiveHasImageFiles = True
                                                    retVal = True

                                                    If Not Directory.Exists(extractpath) Then
                                                        Directory.CreateDirectory(extractpath)
                                                    End If

                                                    ' An entry whose key resolves outside extractpath,
                                                    ' such as "..\x.jpg", is not written, and flagging
                                                    ' the archive as holding other files keeps setting 3
                                                    ' from deleting it.
                                                    If Not isPathInsideFolder(extractpath, chkStr) Then
                                                        archivehasnonimagefiles = True
                                                    ElseIf Not File.Exists(imgfile) Then
                                                        ' With ExtractFullPath the entry's folders inside
                                                        ' the archive are recreated under extractpath, so
                                                        ' the file lands at imgfile as computed above.
                                                        entry.WriteToDirectory(extractpath, ExtractionOptions)

                                                        Select Case ImageArchiveSetting
                                                            Case 4
                                                                ' The existence check keeps one detail row per image
                                                                ' and archive pair, since insertArchiveDetail
                                                                ' inserts unconditionally.
                                                                If Not doesImageArchiveExistByNameAndArchive(imgfile, imgArchive) Then
                                                                    insertArchiveDetail(imgfile, imgArchive)
                                                                End If
                                                        End Select
                                                    End If
                                                End If
                                            Else
                                                ' Thumbs.db is ignored, so an archive holding only
                                                ' images plus that file still counts as image-only
                                                ' for deletion.
                                                If LCase(Path.GetFileName(chkStr)) <> "thumbs.db" Then
                                                    archivehasnonimagefiles = True
                                                End If
                                            End If
                                        End If
                                    Next
                                End Using

                                Select Case ImageArchiveSetting
                                    Case 2

                                    Case 3
                                        ' Setting 3 queues the archive for deletion only when it
                                        ' yielded at least one image and held nothing else; an
                                        ' archive that failed to open never reaches this point.
                                        If Not archivehasnonimagefiles And archiveHasImageFiles Then
                                            If Not coll.Contains(imgArchive) Then coll.Add(imgArchive, imgArchive)
                                        End If
                                End Select
                            Catch ex As Exception
                                ' A failed archive is still recorded with its size, so later scans
                                ' skip it until its size changes, and the error is logged against
                                ' its path.
                                insertArchiveMain(imgArchive, ImageArchiveSetting, archivefileSize)
                                doAddImportError(ex.Message, imgArchive)
                            End Try
                        End If

                        ' In check-only mode one archive with images answers the question, so the
                        ' remaining archives of this type are not opened.
                        If checkForImageArchiveOnly And retVal Then Exit For
                    Next

                    ' Deletion waits until every archive of this type has been read and closed by
                    ' its Using block.
                    If Not checkForImageArchiveOnly AndAlso coll.Count > 0 Then
                        For Each delfile In coll
                            My.Computer.FileSystem.DeleteFile(delfile)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' An error outside the per-archive handler ends the scan, and whatever retVal held at that
        ' point is returned.
        Return retVal
    End Function

    Public Sub doResetImageArchive()
        ' After confirmation, clears every archive record so the next scan treats all archives as
        ' new; image_archive_detail rows are kept.
        If frmEZFPMessageBox.showEZFPMsgBox("Reset the image archive settings?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            ExecSQL("DELETE image_archive_main")
            frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Removes the records of every archive whose folder appears, ignoring case, anywhere within
    ''' path. For example, path "C:\Pics\Trip\a.jpg" matches an archive at "C:\Pics\Trip.zip"
    ''' because "C:\Pics" is a substring. Names are collected first, and the deletes run after the
    ''' reader and connection are closed.
    ''' </summary>
    Public Sub RemoveImageArchiveByPath(path As String)
        Dim coll As New Collection

        Try
            Using sqlce_connection As New SqlCeConnection
                ' Opens a separate SQL Server Compact connection on the same store the Entity
                ' Framework context uses, so rows can be streamed with a data reader.
                sqlce_connection.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Dim SQL As String = "SELECT * FROM image_archive_main"

                Using sqlce_command As New SqlCeCommand(SQL, sqlce_connection)
                    sqlce_connection.Open()

                    Using reader As SqlCeDataReader = sqlce_command.ExecuteResultSet(ResultSetOptions.Scrollable)
                        While reader.Read
                            Dim archivepath As String = System.IO.Path.GetDirectoryName(reader("archivename"))

                            If LCase(path).Contains(LCase(archivepath)) Then
                                ' Collection.Contains tests keys, and the name is used as its own
                                ' key, so each archive is deleted once.
                                If Not coll.Contains(reader("archivename")) Then coll.Add(reader("archivename"), reader("archivename"))
                            End If
                        End While
                    End Using
                End Using

                sqlce_connection.Close()
            End Using

            If coll.Count > 0 Then
                For Each archivename In coll
                    ExecSQL("DELETE image_archive_main WHERE archivename = {0}", archivename)
                    ExecSQL("DELETE image_archive_detail WHERE archivename = {0}", archivename)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only setting 4 leaves extracted files to clean up, so only then is the persisted flag set;
    ''' saving only when the value changes avoids rewriting settings on every call.
    ''' </summary>
    Private Sub DoToggleCleanUpArchiveFlag()
        Select Case ImageArchiveSetting
            Case 4
                If Not My.Settings.ImageArchiveCleanup Then
                    My.Settings.ImageArchiveCleanup = True
                    My.Settings.Save()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Re-extracts imagename from each archive listed for it in image_archive_detail that still
    ''' exists, into the same folder the scan used. With extractAll, every entry inside the extract
    ''' folder is written. Otherwise only the first entry whose file name matches imagename's is
    ''' written, ignoring folders and case, and the loop stops there.
    ''' </summary>
    Public Sub extractImageFileFromArchive(imagename As String, extractAll As Boolean, bypassUI As Boolean)
        Try
            ' Cleanup is marked as due first, because under setting 4 whatever is extracted here
            ' is temporary.
            DoToggleCleanUpArchiveFlag()

            Using sqlce_connection As New SqlCeConnection
                sqlce_connection.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Dim SQL As String = "SELECT * FROM image_archive_detail WHERE imagename = @imagename"

                Using sqlce_command As New SqlCeCommand(SQL, sqlce_connection)
                    sqlce_command.Parameters.Add("@imagename", SqlDbType.NVarChar).Value = imagename
                    sqlce_connection.Open()

                    Using reader As SqlCeDataReader = sqlce_command.ExecuteResultSet(ResultSetOptions.None)
                        While reader.Read
                            Dim archivename As String = CType(reader("archivename"), String)

                            If File.Exists(archivename) Then

                                If Not bypassUI Then
                                    frmMain.displayStatus("Extracting: " & archivename, False, -1, False)
                                End If

                                Using archive As IArchive = ArchiveFactory.Open(archivename)
                                    Dim ExtractionOptions As New ExtractionOptions()
                                    Dim extractpath As String = getExtractDirectory(archivename)

                                    If Not Directory.Exists(extractpath) Then
                                        Directory.CreateDirectory(extractpath)
                                    End If

                                    ExtractionOptions.ExtractFullPath = True
                                    ExtractionOptions.Overwrite = True

                                    For Each entry As IArchiveEntry In archive.Entries
                                        ' Entries whose keys resolve outside the extract folder
                                        ' are skipped in both modes.
                                        If Not entry.IsDirectory AndAlso isPathInsideFolder(extractpath, entry.Key.Replace("/", "\")) Then
                                            Select Case extractAll
                                                Case True
                                                    entry.WriteToDirectory(extractpath, ExtractionOptions)
                                                Case Else
                                                    If LCase(Path.GetFileName(entry.Key.Replace("/", "\"))).Equals(LCase(Path.GetFileName(imagename))) Then
                                                        entry.WriteToDirectory(extractpath, ExtractionOptions)
                                                        Exit For
                                                    End If
                                            End Select
                                        End If
                                    Next
                                End Using
                            End If
                        End While
                    End Using
                End Using

                sqlce_connection.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the entry against the base folder and checks that the result still lies under it,
    ''' ignoring case. A separator is appended so "C:\A\B" does not accept "C:\A\BB\x.jpg". With
    ''' base "C:\A\B", the key "..\x.jpg" resolves to "C:\A\x.jpg" and is rejected.
    ''' </summary>
    Private Shared Function isPathInsideFolder(baseFolder As String, entryKey As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath &= Path.DirectorySeparatorChar.ToString()
        Dim targetPath As String = Path.GetFullPath(Path.Combine(baseFolder, entryKey))
        Return targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function getExtractDirectory(archiveFile As String) As String
        ' For "C:\Pics\Trip.zip" this gives "C:\Pics\Trip", or "C:\Pics" when
        ' CreateImageArchiveFolder is False.
        Dim retVal As String = Path.Combine(Path.GetDirectoryName(archiveFile), Path.GetFileNameWithoutExtension(archiveFile))

        If Not CreateImageArchiveFolder Then retVal = Path.GetDirectoryName(archiveFile)

        Return retVal
    End Function

    ''' <summary>
    ''' Under setting 4, when cleanup is pending, deletes every extracted image listed in
    ''' image_archive_detail. The flag is cleared and saved before any deletion, so a failure
    ''' partway through is not retried on the next call. The detail rows stay, so
    ''' extractImageFileFromArchive can still restore the files.
    ''' </summary>
    Public Sub cleanupArchiveFiles()
        Try
            Select Case ImageArchiveSetting
                Case 4
                    If My.Settings.ImageArchiveCleanup Then
                        My.Settings.ImageArchiveCleanup = False
                        My.Settings.Save()

                        Dim coll As New Collection

                        Using sqlce_connection As New SqlCeConnection
                            sqlce_connection.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                            Dim SQL As String = "SELECT * FROM image_archive_detail"
                            Dim extractPath As String

                            Using sqlce_command As New SqlCeCommand(SQL, sqlce_connection)
                                sqlce_connection.Open()

                                Using reader As SqlCeDataReader = sqlce_command.ExecuteResultSet(ResultSetOptions.None)
                                    frmMain.displayStatus("Cleaning up image archive files...", False, -1, False)

                                    While reader.Read
                                        extractPath = Path.GetDirectoryName(reader("imagename"))

                                        If Not coll.Contains(extractPath) Then coll.Add(extractPath, extractPath)
                                        KillOneFile(reader("imagename"))
                                    End While
                                End Using
                            End Using

                            sqlce_connection.Close()
                        End Using
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes any row with the same name and size before inserting, so each name and size pair has
    ''' one row. Returns True only when the insert affected a row; any error gives False.
    ''' </summary>
    Public Function insertArchiveMain(archivename As String, archivetype As Integer, filesize As Long) As Boolean
        Dim retVal As Boolean = False

        Try
            ExecSQL("DELETE image_archive_main WHERE archivename = {0} AND filesize = {1}", archivename, filesize)

            If ExecSQL("INSERT INTO image_archive_main (archivename, archivetype, filesize) VALUES ({0}, {1}, {2})", archivename, archivetype, filesize) > 0 Then
                retVal = True
            Else
                retVal = False
            End If
        Catch ex As Exception
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Inserts without checking for duplicates; callers check doesImageArchiveExistByNameAndArchive
    ''' first.
    ''' </summary>
    Public Function insertArchiveDetail(imagename As String, archivename As String) As Boolean
        Dim retVal As Boolean = False

        Try
            If ExecSQL("INSERT INTO image_archive_detail (imagename, archivename) VALUES ({0}, {1})", imagename, archivename) > 0 Then
                retVal = True
            Else
                retVal = False
            End If
        Catch ex As Exception
        End Try

        Return retVal
    End Function

    Public Function doesImageArchiveExistByNameAndArchive(imagename As String, archivename As String) As Boolean
        Dim retval As Boolean = False

        Try
            Dim v = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM image_archive_detail WHERE imagename = {0} AND archivename = {1}", imagename, archivename)
            retval = If(v(0) > 0, True, False)
        Catch ex As Exception
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Prefix match on image paths, so "C:\Pics\Trip" also matches images under "C:\Pics\Trip2";
    ''' any % or _ in path acts as a LIKE wildcard.
    ''' </summary>
    Public Function doesImageArchiveExistByPath(path As String) As Boolean
        Dim retval As Boolean = False

        Try
            Dim v = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM image_archive_detail WHERE imagename LIKE {0}", path & "%")
            retval = If(v(0) > 0, True, False)
        Catch ex As Exception
        End Try

        Return retval
    End Function
    Public Function doesImageArchiveExistByNameAndFileSize(archivename As String, filesize As Long) As Boolean
        Dim retval As Boolean = False

        Try
            ' Matching on size as well as name means an archive replaced by a file of a different
            ' size is reported as not recorded.
            Dim v = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM image_archive_main WHERE archivename = {0} AND filesize = {1}", archivename, filesize)
            retval = If(v(0) > 0, True, False)
        Catch ex As Exception
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Tries the process-based MD5 first and falls back to the in-process hash only when the first
    ''' returns an empty string; if the first call throws, no fallback runs and the result is empty.
    ''' </summary>
    Public Function getChecksum(filename As String) As String
        Dim retval As String = ""

        Try

            retval = Md5CheckSumByProcess(filename)
            If retval = "" Then retval = getFileMd5Hash(filename)

        Catch ex As Exception
        End Try

        Return retval
    End Function
End Class
