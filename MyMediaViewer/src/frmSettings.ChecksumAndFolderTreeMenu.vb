' Handles several settings-form actions: checkbox toggles saved through setConfigValueByParam, a
' background job that gives media records a content checksum, and the context menu and commands
' for the movie and picture folder trees. The checksum job runs on bgwChecksum. DoWork computes
' MD5 checksums and writes them to movies, pictures, videoclips, videoplaylists and keyword rows.
' It passes status text to the UI through the shared processmessage field and ReportProgress, and
' RunWorkerCompleted records the outcome in the "ezfpchecksum" setting and bEZFPChecksum. Tree
' menu items and doTreeVideoFolderOptions all lead into doTreeActions, which refreshes
' _EZFPFolderParams through getFolderNodeProperties and then dispatches by numeric action code to
' movie or picture routines.
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Data.Objects.SqlClient
Imports Ionic.Zip
Imports System.Data.Objects
Imports System.Data.SqlServerCe
Imports System.Media
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Permissions

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region "Declarations"

    ''' <summary>
    ''' Kept equal to chkHighQualityThumbs.Checked; its handler sets it right after saving the
    ''' "highqualitythumbs" setting.
    ''' </summary>
    Private highqualitythumbs As Boolean

#End Region


    ''' <summary>
    ''' Accepts a file drop only if at least one dropped path is an existing directory; plain files
    ''' alone give DragDropEffects.None. When the data has no FileDrop format, the effect is left
    ''' unchanged.
    ''' </summary>
    Private Sub lstPicturePaths_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim myFiles() As String
            Dim i As Integer
            Dim goodData As Boolean = False

            myFiles = e.Data.GetData(DataFormats.FileDrop)
            ' The loop stops at the first directory found, so dropping a .jpg together with a
            ' folder still gives All.
            For i = 0 To myFiles.Length - 1
                If IO.Directory.Exists(myFiles(i)) Then
                    goodData = True
                    Exit For
                End If
            Next

            If goodData Then
                e.Effect = DragDropEffects.All
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each checkbox handler saves its new state at once under a fixed key; the trailing Nothing,
    ''' False, False arguments are the same in all of these calls.
    ''' </summary>
    Private Sub chkVideoPreview_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoPreview.CheckedChanged
        Call setConfigValueByParam("videopreview", chkVideoPreview.Checked, Nothing, False, False)
    End Sub

    Private Sub chkUseThumbLogo_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseThumbLogo.CheckedChanged
        Call setConfigValueByParam("usethumblogo", chkUseThumbLogo.Checked, Nothing, False, False)
    End Sub

    Private Sub chkHighQualityThumbs_CheckedChanged(sender As Object, e As EventArgs) Handles chkHighQualityThumbs.CheckedChanged
        Call setConfigValueByParam("highqualitythumbs", chkHighQualityThumbs.Checked, Nothing, False, False)
        highqualitythumbs = chkHighQualityThumbs.Checked
    End Sub

    Private Sub chkAlwaysCheckForDeletedMovies_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysCheckForDeletedMovies.CheckedChanged
        Call setConfigValueByParam("refreshdeletedmovies", chkAlwaysCheckForDeletedMovies.Checked, Nothing, False, False)
    End Sub

#Region "Unique Identifier"

    ''' <summary>
    ''' The button text doubles as its state: "Cancel" while the worker runs, "Canceling..." after a
    ''' click, and "Ok" once RunWorkerCompleted has finished. Only "Cancel" and "Ok" are acted on,
    ''' and the button is disabled while it reads "Canceling...".
    ''' </summary>
    Private Sub cbCancelCheckSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCancelCheckSum.Click
        Select Case cbCancelCheckSum.Text
            Case "Cancel"
                ' RunWorkerCompleted reads processingcancel to decide the outcome. CancelAsync
                ' only sets CancellationPending, which DoWork polls between items, so a file being
                ' hashed is finished before the worker stops.
                processingcancel = True
                If Not bgwChecksum.CancellationPending Then
                    bgwChecksum.CancelAsync()
                End If

                cbCancelCheckSum.Text = "Canceling..."
                cbCancelCheckSum.Enabled = False

                DoEvents(False)

            ' Dismisses the status once processing is over; search filters are cleared only when
            ' bEZFPChecksum is set, which happens only after a successful run.
            Case "Ok"
                cbEnableEZFPChecksum.Visible = True
                cbCancelCheckSum.Visible = False
                lblCheckSumStatus.Visible = False
                If bEZFPChecksum Then
                    clearSearchFilters(False, False, False, False, False, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Hashes one media file and stores the hash in two places: the checksum column of the row in
    ''' tablename with ID = vProps.ID, and the GUID of every keyword row whose remoteID is that ID
    ''' and whose type matches the table. Nothing happens if the file is missing. A checksum already
    ''' present in vProps skips hashing and the table update, but the keyword rows are still
    ''' refreshed. tablename is joined into the SQL text, while values go in as ExecuteStoreCommand
    ''' {0}-style parameters.
    ''' </summary>
    Private Sub calcCheckSum(ByRef vProps As videoProps, ByRef tablename As String, ByRef dbCheckSumConnection As mmvdbEntities)
        Dim dasSQL As String
        ' The path is a plain concatenation, so fullpath must end with a directory separator for
        ' the file to be found.
        If IO.File.Exists(vProps.fullpath & vProps.fileName) Then
            If vProps.checksum = "" Then
                vProps.checksum = Md5CheckSumByProcess(vProps.fullpath & vProps.fileName)
                ' If the first hashing routine returns an empty string, the second one is tried;
                ' if both return empty, nothing is written.
                If vProps.checksum = "" Then
                    vProps.checksum = getFileMd5Hash(vProps.fullpath & vProps.fileName)
                End If
                If vProps.checksum <> "" Then
                    dasSQL = "UPDATE " & tablename & " SET checksum = {0} WHERE ID = {1}"
                    ' Stored lowercased with the invariant culture, so hex hashes compare equal
                    ' whatever case either routine returns.
                    dbCheckSumConnection.ExecuteStoreCommand(dasSQL, vProps.checksum.ToLower(Globalization.CultureInfo.InvariantCulture), vProps.ID)
                End If
            End If
            If vProps.checksum <> "" Then
                dasSQL = "UPDATE keyword set GUID = {0} WHERE remoteID = {1} and type = {2}"
                ' The keyword type follows the table name: "movies" gives mediaTypes.movie, and
                ' any other name gives mediaTypes.picture.
                dbCheckSumConnection.ExecuteStoreCommand(dasSQL, vProps.checksum.ToLower(Globalization.CultureInfo.InvariantCulture), vProps.ID, IIf(tablename = "movies", mediaTypes.movie, mediaTypes.picture))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread with its own mmvdbEntities context. Each pass fills checksums in
    ''' this order: video keyword rows, rated movies, videoclips, videoplaylists, picture keyword
    ''' rows, rated pictures. Each step selects only rows whose checksum or GUID is still empty, so
    ''' finished rows are not reprocessed. A pending cancel ends the current loop through GoTo or
    ''' Exit While and skips every later step, and an exception ends the method and reaches
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bgwChecksum_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwChecksum.DoWork

        ' Stays set until RunWorkerCompleted clears it.
        bProcessingUniqueID = True

        Dim vProps As videoProps
        Dim itemcount As Integer = 0

        ' Holds the remoteIDs already hashed in the current keyword step; the keyed lookup stops
        ' one file from being hashed once per keyword row.
        Dim keywordlineageIDs As New Collection

        Dim checksum As String = ""

        Dim keywordsrs As List(Of keyword)

        Dim recordsrs As List(Of movies)
        Dim picturesrs As List(Of pictures)

        Dim dbCheckSumConnection As New mmvdbEntities
        doOpenDBEntities(dbCheckSumConnection, False)

        ' The whole sequence runs twice. The second pass re-selects only rows still lacking a
        ' checksum or GUID after the first, such as those whose file was missing or whose hashing
        ' returned empty.
        For tabidx = 1 To 2

            'Video Tags
            keywordsrs = dbCheckSumConnection.ExecuteStoreQuery(Of keyword)("select id, keyword as keyword1, type, remoteID, GUID, fullpath, filename, keytags from keyword where (guid is null or guid = '') and type = {0} order by remoteID", mediaTypes.movie).ToList

            ' Rows are ordered by remoteID, so several keyword rows for one video come together.
            ' Only the first row of each remoteID is hashed, because calcCheckSum sets the GUID on
            ' all of that video's keyword rows at once. Example: remoteIDs 7, 7, 9 give two hashes
            ' and the progress messages "1 of 3" and "3 of 3".
            For Each item In keywordsrs
                itemcount += 1

                If bgwChecksum.CancellationPending Then
                    GoTo skipVideoCheckSum
                End If

                If keywordlineageIDs.Contains(item.remoteID.Value) = False Then
                    processmessage = "Processing video tags: (" & itemcount & " of " & keywordsrs.Count & ")"
                    bgwChecksum.ReportProgress(1)
                    ' The remoteID is the key; the stored item itself is not read again.
                    keywordlineageIDs.Add(item.remoteID, item.remoteID.Value)
                    vProps = New videoProps
                    vProps.fullpath = item.fullpath
                    vProps.fileName = item.filename
                    vProps.ID = item.remoteID.Value
                    ' The GUID is empty by the query's filter, so calcCheckSum hashes the file and
                    ' writes both movies.checksum and the keyword GUIDs.
                    checksum = ""
                    If IsNothing(item.GUID) = False Then checksum = item.GUID
                    vProps.checksum = checksum
                    calcCheckSum(vProps, "movies", dbCheckSumConnection)

                End If
            Next

' Reached both after the loop ends normally and from the cancel jump.
skipVideoCheckSum:
            'dispose of the keywordsrs lineage reference
            keywordsrs.Clear()
            keywordsrs = Nothing

            'Video Ratings
            If Not bgwChecksum.CancellationPending Then
                processmessage = EZFP_PLEASE_WAIT
                bgwChecksum.ReportProgress(1)
                ' itemcount restarts so that each step's "n of total" counts only within that
                ' step.
                itemcount = 0

                ' Only rated movies are selected here; in this job, other movies get a checksum
                ' only through the tag, clip and playlist steps.
                recordsrs = dbCheckSumConnection.ExecuteStoreQuery(Of movies)("SELECT * FROM movies WHERE rating > 0 and (checksum is null or checksum = '')").ToList

                For Each item In recordsrs
                    itemcount += 1

                    If bgwChecksum.CancellationPending Then
                        GoTo skipRatingCheckSum
                    End If

                    processmessage = "Processing video ratings: (" & itemcount & " of " & recordsrs.Count & ")"
                    bgwChecksum.ReportProgress(1)

                    vProps = New videoProps
                    vProps.fullpath = item.fullpath
                    vProps.fileName = item.filename
                    vProps.ID = item.ID
                    checksum = ""
                    If IsNothing(item.checksum) = False Then checksum = item.checksum
                    vProps.checksum = checksum
                    calcCheckSum(vProps, "movies", dbCheckSumConnection)
                Next

skipRatingCheckSum:
                'dispose of the recordsrs lineage reference
                recordsrs = Nothing
            End If

            'Video Clips
            If Not bgwChecksum.CancellationPending Then
                processmessage = "Processing Video Clips"
                bgwChecksum.ReportProgress(1)

                'This is a hack, the entity framework is bugged when using interfaces outside the 
                'original sterile object of this app, so going outside to process other data
                'is limited to simple executestorequery commands, otherwise recordsets just fail

                Dim SqlCeConn As New SqlCeConnection
                ' The connection string is taken from the store connection under the form's db
                ' context and used for a separate SqlCeConnection. This step reads with plain
                ' ADO.NET readers, while updates still go through dbCheckSumConnection.
                Dim EntityConnection = DirectCast(db.Connection, EntityClient.EntityConnection)
                SqlCeConn.ConnectionString = EntityConnection.StoreConnection.ConnectionString
                Dim sqlcecmd As New SqlCeCommand("SELECT * FROM videoclips WHERE (checksum is null or checksum = '')", SqlCeConn)
                SqlCeConn.Open()
                Dim sqlcdr As SqlCeDataReader = sqlcecmd.ExecuteReader

                Dim dsql As String
                Dim recrs As List(Of movies)

                ' Each clip is matched to movies rows by exact fullpath and filename, and only the
                ' first match is used; clips with no match are left unchanged.
                While sqlcdr.Read
                    If bgwChecksum.CancellationPending Then
                        Exit While
                    End If

                    dsql = "SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}"
                    recrs = getVideosBySQLHelper(dsql, sqlcdr.Item("fullpath"), sqlcdr.Item("filename"))

                    If recrs.Count >= 1 Then

                        checksum = ""
                        ' An existing movie checksum is reused, so a video already hashed by an
                        ' earlier step is not read from disk again.
                        If IsNothing(recrs(0).checksum) = False Then checksum = recrs(0).checksum
                        If checksum = "" Then
                            checksum = Md5CheckSumByProcess(recrs(0).fullpath & recrs(0).filename)
                            If checksum = "" Then
                                checksum = getFileMd5Hash(recrs(0).fullpath & recrs(0).filename)
                            End If
                        End If

                        If checksum <> "" Then
                            checksum = checksum.ToLower(Globalization.CultureInfo.InvariantCulture)

                            ' The same lowercased hash goes to every videoclips, videoplaylists
                            ' and movies row with this path, so one hash fills all three tables
                            ' for that file.
                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE videoclips set checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)
                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE videoplaylists set checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)
                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE movies SET checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)

                        End If
                    End If
                End While
                sqlcdr.Close()

                processmessage = "Processing Video Playlists"
                bgwChecksum.ReportProgress(1)

                ' Reuses the open SqlCeConnection after the clip reader is closed; the playlist
                ' loop mirrors the clip loop.
                sqlcdr = New SqlCeCommand("SELECT * FROM videoplaylists WHERE (checksum is null or checksum = '')", SqlCeConn).ExecuteReader

                While sqlcdr.Read
                    If bgwChecksum.CancellationPending Then
                        Exit While
                    End If

                    dsql = "SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}"
                    recrs = getVideosBySQLHelper(dsql, sqlcdr.Item("fullpath"), sqlcdr.Item("filename"))

                    If recrs.Count >= 1 Then

                        checksum = ""
                        If IsNothing(recrs(0).checksum) = False Then checksum = recrs(0).checksum
                        If checksum = "" Then
                            checksum = Md5CheckSumByProcess(recrs(0).fullpath & recrs(0).filename)
                            If checksum = "" Then
                                checksum = getFileMd5Hash(recrs(0).fullpath & recrs(0).filename)
                            End If
                        End If

                        If checksum <> "" Then
                            checksum = checksum.ToLower(Globalization.CultureInfo.InvariantCulture)

                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE videoclips set checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)
                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE videoplaylists set checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)
                            dbCheckSumConnection.ExecuteStoreCommand("UPDATE movies SET checksum = {0} WHERE fullpath = {1} AND filename = {2}", checksum, recrs(0).fullpath, recrs(0).filename)
                        End If
                    End If
                End While
                sqlcdr.Close()
                recrs = Nothing
                sqlcdr.Close()
                SqlCeConn.Close()
                SqlCeConn.Dispose()

            End If

            'Pictures tags
            If Not bgwChecksum.CancellationPending Then
                itemcount = 0
                ' Emptied so that picture remoteIDs are tracked apart from the video IDs collected
                ' earlier.
                keywordlineageIDs.Clear()

                keywordsrs = dbCheckSumConnection.ExecuteStoreQuery(Of keyword)("select id, keyword as keyword1, type, remoteID, GUID, fullpath, filename, keytags from keyword where (guid is null or guid = '') and type = {0} order by remoteID", mediaTypes.picture).ToList

                ' Same de-duplication as the video tags step, writing to pictures.checksum and to
                ' picture-type keyword GUIDs.
                For Each item In keywordsrs
                    itemcount += 1

                    If bgwChecksum.CancellationPending Then
                        GoTo skipPictureCheckSum
                    End If

                    If keywordlineageIDs.Contains(item.remoteID.Value) = False Then
                        processmessage = "Processing image tags: (" & itemcount & " of " & keywordsrs.Count & ")"
                        bgwChecksum.ReportProgress(1)
                        keywordlineageIDs.Add(item.remoteID, item.remoteID.Value)
                        vProps = New videoProps
                        vProps.fullpath = item.fullpath
                        vProps.fileName = item.filename
                        vProps.ID = item.remoteID.Value
                        checksum = ""
                        If IsNothing(item.GUID) = False Then checksum = item.GUID
                        vProps.checksum = checksum
                        calcCheckSum(vProps, "pictures", dbCheckSumConnection)

                    End If
                Next

skipPictureCheckSum:
                'dispose of the keywordsrs lineage reference
                keywordsrs.Clear()
                keywordsrs = Nothing
            End If

            'Pictures Ratings
            If Not bgwChecksum.CancellationPending Then
                processmessage = EZFP_PLEASE_WAIT
                bgwChecksum.ReportProgress(1)
                itemcount = 0

                ' Only rated pictures are selected, matching the movie ratings step.
                picturesrs = dbCheckSumConnection.ExecuteStoreQuery(Of pictures)("SELECT * FROM pictures WHERE rating > 0 and (checksum is null or checksum = '')").ToList

                For Each item In picturesrs
                    itemcount += 1

                    If bgwChecksum.CancellationPending Then
                        GoTo skipPictureRatingCheckSum
                    End If

                    processmessage = "Processing image ratings: (" & itemcount & " of " & picturesrs.Count & ")"
                    bgwChecksum.ReportProgress(1)

                    vProps = New videoProps
                    vProps.fullpath = item.fullpath
                    vProps.fileName = item.filename
                    vProps.ID = item.ID
                    checksum = ""
                    If IsNothing(item.checksum) = False Then checksum = item.checksum
                    vProps.checksum = checksum
                    calcCheckSum(vProps, "pictures", dbCheckSumConnection)
                Next
skipPictureRatingCheckSum:
                'dispose of the recordsrs lineage reference
                picturesrs = Nothing
            End If
        Next

        ' The worker's own context connection is closed after both passes, or after a cancel has
        ' skipped the remaining steps.
        dbCheckSumConnection.Connection.Close()
        dbCheckSumConnection = Nothing

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The percentage is always 1 and is not read; the text comes from
    ''' processmessage, which DoWork sets just before each ReportProgress. Refresh repaints the
    ''' label at once.
    ''' </summary>
    Private Sub bgwChecksum_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwChecksum.ProgressChanged
        lblCheckSumStatus.Text = processmessage
        lblCheckSumStatus.Refresh()
    End Sub

    ''' <summary>
    ''' The outcome comes from processingcancel, which only the Cancel button sets, and from e.Error. e.Cancelled is
    ''' not read. Both branches reset the flag so the next run starts uncancelled.
    ''' </summary>
    Private Sub bgwChecksum_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwChecksum.RunWorkerCompleted

        bProcessingUniqueID = False

        If Not processingcancel AndAlso e.Error Is Nothing Then
            ' A finished run turns the unique identifier on, both in the saved setting and in
            ' bEZFPChecksum.
            Call setConfigValueByParam("ezfpchecksum", "True", Nothing, False, False)
            bEZFPChecksum = True
            processingcomplete = True
            processingcancel = False
            cbCancelCheckSum.Text = "Ok"
            cbCancelCheckSum.Enabled = True
            lblCheckSumStatus.Text = "Processing completed successfully!"
        Else
            ' A cancelled or failed run unchecks the enable option and saves the setting as False.
            cbEnableEZFPChecksum.Checked = False
            Call setConfigValueByParam("ezfpchecksum", "False", Nothing, False, False)
            bEZFPChecksum = False
            processingcomplete = True
            processingcancel = False
            cbCancelCheckSum.Text = "Ok"
            cbCancelCheckSum.Enabled = True
            lblCheckSumStatus.Text = If(e.Error Is Nothing, "Processing cancelled.", "Processing failed.") & vbCrLf & "Unique identifier will not be used."

        End If


        picProcessing.Visible = False
        lblCheckSumStatus2.Visible = False

    End Sub

#End Region


    ''' <summary>
    ''' Shows the database file size at once, then starts bgwImageCacheCount to count cache totals
    ''' in the background, passing opt as the worker argument. The IsBusy check avoids starting a
    ''' second run, since RunWorkerAsync throws on a busy worker; the size label is refreshed either
    ''' way.
    ''' </summary>
    Private Sub calculateImageThumbCacheSize(Optional ByVal opt As Integer = 0)
        lblTotalDBSize.Text = "Total database size: " & convertNumbertoData(GetFileSize(ezfpDBName))
        If (Not bgwImageCacheCount.IsBusy) Then
            picCacheCountProcessing.ImageLocation = LocalAppDataFolder & "\graphics\" & "processing.gif"
            picCacheCountProcessing.Visible = True
            lblCacheCountProcessing.Text = "Refreshing cache totals..."
            lblCacheCountProcessing.Visible = True
            bgwImageCacheCount.RunWorkerAsync(opt)
        End If
    End Sub

    Private Sub lblDatabaseInfo1_Click(sender As Object, e As EventArgs) Handles lblDatabaseInfo1.Click
        ' explorer.exe with /select,"path" opens the folder holding the file shown in the label,
        ' with that file selected; the quotes keep paths with spaces intact.
        Dim argument = "/select,""" & lblDatabaseInfo1.Text & """"
        System.Diagnostics.Process.Start("explorer.exe", argument)
    End Sub

    ''' <summary>
    ''' Turning inline GIF animation on turns chkNoGifAnimations off, so both cannot be checked
    ''' together; turning it off leaves the other box alone. The picture page is rebuilt unless
    ''' doingOptimize is set.
    ''' </summary>
    Private Sub chkAnimatedGif_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnimatedGif.CheckedChanged
        Call setConfigValueByParam("animatedgifinline", chkAnimatedGif.Checked, Nothing, False, False)
        If (chkAnimatedGif.Checked) Then
            chkNoGifAnimations.Checked = False
        End If
        If (Not doingOptimize) Then
            Call rebuildPicturePage(-1, True)
        End If
    End Sub

    Private Sub chkAnimatedGifResize_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnimatedGifResize.CheckedChanged
        Call setConfigValueByParam("animatedgifresize", chkAnimatedGifResize.Checked, Nothing, False, False)
    End Sub

    Private Sub cbCompactDB_Click(sender As Object, e As EventArgs) Handles cbCompactDB.Click
    End Sub

    ''' <summary>
    ''' Expands the selected node, then stores a node for later picture actions: a node whose Tag is
    ''' the string "0" is kept itself, and any other node is replaced by its parent.
    ''' </summary>
    Private Sub folderPics_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        If e.Node.IsExpanded = False Then e.Node.Expand()
        If e.Node.Tag = "0" Then
            lastSelectedPictureNode = e.Node
        Else
            lastSelectedPictureNode = e.Node.Parent
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the shared context menu on every opening, because items shown for one node type
    ''' would otherwise stay visible for the next. getFolderNodeProperties gets 100 for tab index 0
    ''' and 101 for any other tab. Three layouts follow: a category node, a folder node inside a
    ''' category, and no active node.
    ''' </summary>
    Private Sub PopupTreeMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupTreeMenu.Opening

        Dim persistFromMovieTab As Boolean = True


        ShowFolderInExplorerToolStripMenuItem.Visible = False
        MoveToDifferentCategoryToolStripMenuItem.Visible = False

        ' Fills _EZFPFolderParams, which the rest of this method reads.
        getFolderNodeProperties(If(TabControl1.SelectedIndex = 0, 100, 101))

        AddPicturePathToolStripMenuItem.Enabled = True
        UpdatePicturePathToolStripMenuItem.Enabled = True

        toolsepPictures.Visible = True
        toolsepPictures2.Visible = True

        UpdatePicturePathToolStripMenuItem.Text = "Update path..."
        ' Removes submenu entries left from the previous opening.
        AddPicturePathToolStripMenuItem.DropDownItems.Clear()

        ' An empty activeNode means no category or folder is active; then only the Explorer item
        ' may appear, and only when isValidFolder is set.
        If _EZFPFolderParams.activeNode.Length > 0 Then
            Select Case _EZFPFolderParams.isCategory
                Case True

                    DeleteCategoryToolStripMenuItem.Visible = True
                    DeleteCategoryToolStripMenuItem.Text = "Remove '" & _EZFPFolderParams.categoryName & "'"

                    RenameCategoryToolStripMenuItem.Visible = True
                    RenameCategoryToolStripMenuItem.Text = "Rename '" & _EZFPFolderParams.categoryName & "'"

                    AddPicturePathToolStripMenuItem.Visible = True
                    AddPicturePathToolStripMenuItem.Text = "Add new folder to '" & _EZFPFolderParams.categoryName & "'"

                    DeletePicturePathToolStripMenuItem.Visible = False
                    UpdatePicturePathToolStripMenuItem.Visible = False
                Case Else

                    MoveToDifferentCategoryToolStripMenuItem.Visible = True
                    MoveToDifferentCategoryToolStripMenuItem.Text = "Move folder to a different category"

                    DeleteCategoryToolStripMenuItem.Visible = False
                    RenameCategoryToolStripMenuItem.Visible = False

                    AddPicturePathToolStripMenuItem.Visible = True
                    AddPicturePathToolStripMenuItem.Text = "Add new folder to '" & _EZFPFolderParams.categoryName & "'"

                    DeletePicturePathToolStripMenuItem.Visible = True
                    DeletePicturePathToolStripMenuItem.Text = "Remove folder"

                    UpdatePicturePathToolStripMenuItem.Visible = True

                    ShowFolderInExplorerToolStripMenuItem.Visible = True
                    ' The folder text travels in Tag for the Explorer item.
                    ShowFolderInExplorerToolStripMenuItem.Tag = _EZFPFolderParams.nodeText

            End Select

        Else
            toolsepPictures.Visible = False
            toolsepPictures2.Visible = False
            DeleteCategoryToolStripMenuItem.Visible = False
            RenameCategoryToolStripMenuItem.Visible = False
            AddPicturePathToolStripMenuItem.Visible = False
            DeletePicturePathToolStripMenuItem.Visible = False
            UpdatePicturePathToolStripMenuItem.Visible = False

            If _EZFPFolderParams.isValidFolder Then
                ShowFolderInExplorerToolStripMenuItem.Visible = True
                ShowFolderInExplorerToolStripMenuItem.Tag = _EZFPFolderParams.nodeText
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each menu item passes a fixed action code to doTreeActions: 1 add category, 2 remove
    ''' category, 3 rename category, 4 add folder, 5 remove folder, 6 update folder, 7 move folder.
    ''' </summary>
    Private Sub AddCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddCategoryToolStripMenuItem.Click
        doTreeActions(1)
    End Sub

    Private Sub DeleteCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCategoryToolStripMenuItem.Click
        doTreeActions(2)
    End Sub

    Private Sub RenameCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameCategoryToolStripMenuItem.Click
        doTreeActions(3)
    End Sub

    Private Sub AddPicturePathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddPicturePathToolStripMenuItem.Click
        doTreeActions(4)
    End Sub

    Private Sub DeletePicturePathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeletePicturePathToolStripMenuItem.Click
        doTreeActions(5)
    End Sub

    Private Sub UpdatePicturePathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdatePicturePathToolStripMenuItem.Click
        doTreeActions(6)
    End Sub

    Private Sub MoveToDifferentCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveToDifferentCategoryToolStripMenuItem.Click
        doTreeActions(7)
    End Sub

    ''' <summary>
    ''' Maps outside command codes to doTreeActions codes: 2→6, 3→5, 4→2, 7→7, 8→3, 9→4, and other
    ''' codes do nothing. Code 1 opens Explorer on the active node instead. Example: cmd 8 on the
    ''' pictures tab renames the selected picture category.
    ''' </summary>
    Public Sub doTreeVideoFolderOptions(ByVal cmd As Integer)
        Select Case cmd
            Case 1
                Select Case TabControl1.SelectedIndex
                    Case 0 ' movies
                        getFolderNodeProperties(100)
                    Case 2 'pictures
                        getFolderNodeProperties(101)
                End Select
                ' On a tab other than 0 or 2 no refresh happens, so activeNode keeps whatever the
                ' last getFolderNodeProperties call set.
                Call System.Diagnostics.Process.Start("explorer.exe", _EZFPFolderParams.activeNode)
            Case 2
                doTreeActions(6)
            Case 3
                doTreeActions(5)
            Case 4
                doTreeActions(2)
            Case 7
                doTreeActions(7)
            Case 8
                doTreeActions(3)
            Case 9
                doTreeActions(4)
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes _EZFPFolderParams for the current tab before acting, so every action works on the
    ''' node selected now. Tab 0 routes to the movie routines, tab 2 to the picture routines, and
    ''' any other tab does nothing. The category name and the active node are passed as targets, and
    ''' the trailing 0, False and "" arguments are fixed for these calls.
    ''' </summary>
    Public Sub doTreeActions(action As Integer)

        Select Case TabControl1.SelectedIndex
            Case 0 ' movies
                getFolderNodeProperties(100)

                Select Case action
                    Case 1
                        addMovieCategory("")
                    Case 2
                        deleteMovieCategory(_EZFPFolderParams.categoryName, 0, False)
                    Case 3
                        renameVideoCategory(_EZFPFolderParams.categoryName, 0, "")
                    Case 4
                        addMoviePath(_EZFPFolderParams.categoryName, "")
                    Case 5
                        ' Movie folder removal and update run only when a folder node is active.
                        If _EZFPFolderParams.activeNode.Length > 0 Then
                            deleteMoviePath(_EZFPFolderParams.activeNode, _EZFPFolderParams.categoryName, False)
                        End If
                    Case 6
                        If _EZFPFolderParams.activeNode.Length > 0 Then
                            updateMoviePath(_EZFPFolderParams.activeNode)
                        End If
                    Case 7
                        moveVideoPathToNewCategory(_EZFPFolderParams.activeNode, _EZFPFolderParams.categoryName, False, "", False)

                End Select

            Case 2 'pictures
                getFolderNodeProperties(101)
                Select Case action
                    Case 1
                        addPictureCategory("")
                    Case 2
                        deletePictureCategory(_EZFPFolderParams.categoryName, 0, False)
                    Case 3
                        renamePictureCategory(_EZFPFolderParams.categoryName, 0, "")
                    Case 4
                        addPicturePath(_EZFPFolderParams.categoryName)
                    Case 5
                        deletePicturePath(_EZFPFolderParams.activeNode, _EZFPFolderParams.categoryName, False)
                    Case 6
                        updatePicturePath(_EZFPFolderParams.activeNode)
                    Case 7
                        moveImagePathToNewCategory(_EZFPFolderParams.activeNode, _EZFPFolderParams.categoryName, False, "", False)
                End Select
        End Select

    End Sub


End Class
