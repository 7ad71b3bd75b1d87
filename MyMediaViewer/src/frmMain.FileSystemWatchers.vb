Imports System.IO
Imports System.Data.SqlServerCe

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Public bEZFPAllowImageRefresh As Boolean
    Private _ezfpBackgroundContentCheck As ezfpBackgroundContentCheck
    Private bWatcherSetupTried As Boolean
    Private ReadOnly _videoPathsLock As New Object

#Region "Form Events"


    Public Sub toggleCheckingImagesVisible(toggle As Integer)
        ' Only 1 turns this on; any other value turns it off.
        bEZFPCheckingImagesVisible = If(toggle = 1, True, False)
    End Sub

    Public Sub doPasteVideoURL(url As String)
        If LCase(url).StartsWith("http") Then
            ' YouTube URL? 
            gEZFP_NoBackgroundCheck = True
            disableContentFileSystemWatcher()
            doDownloadVideoFromURL(url, 1)
            gEZFP_NoBackgroundCheck = False
        End If
    End Sub

    ''' <summary>
    ''' Disable Media FileSystemWatcher
    ''' </summary> 
    ''' <remarks></remarks>
    Sub disableContentFileSystemWatcher()
        Try
            ' Clearing init makes the next added watcher rebuild the dictionary, the filters and
            ' both path collections. Any folders still pending in videoPaths or imagePaths are
            ' dropped at that point.
            _ezfpBackgroundContentCheck.init = False
            If Not IsNothing(_ezfpBackgroundContentCheck.watchers) AndAlso _ezfpBackgroundContentCheck.watchers.Count > 0 Then
                ' disable watcher
                _ezfpBackgroundContentCheck.enabled = False

                ' disable video file content check
                For Each watcher As EZFP_FileSystemWatcher In _ezfpBackgroundContentCheck.watchers.Values
                    ' Events are stopped before Dispose. The Clear below leaves Count at zero, so
                    ' later checks see no watchers.
                    If watcher.EnableRaisingEvents Then watcher.EnableRaisingEvents = False
                    watcher.Dispose()
                Next watcher
                _ezfpBackgroundContentCheck.watchers.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' With focus, this offers one refresh for content found while away, then removes all watchers.
    ''' Without focus, it builds the watchers once per absence.
    ''' </summary>
    Private Sub doEnableContentFileSystemWatcher(ByRef myAppHasFocus As Boolean)


        ' Returns before touching any watcher when the setting is off or a download is running.
        If frmSettings.chkBackgroundRefreshCheck.Checked = False Or gEZFP_NoBackgroundCheck = True Then
            Exit Sub ' our feature is disabled 
        End If

        Dim bDisableWatcher As Boolean = True
        If myAppHasFocus Then
            ' Cleared on every focus gain so the next loss of focus builds the watchers again.
            bWatcherSetupTried = False ' reset
            If _ezfpBackgroundContentCheck.foundFiles Then
                ' disable current watcher when we found content
                If _ezfpBackgroundContentCheck.watchers.Count > 0 Then disableContentFileSystemWatcher()

                ' is our form active? 
                If myAppHasFocus Then
                    ' stop watcher 
                    _ezfpBackgroundContentCheck.foundFiles = False
                    ' mediaType and changeType reflect only the most recent matching event, so
                    ' only that type's prompt is shown.
                    Select Case _ezfpBackgroundContentCheck.mediaType
                        Case EZFPMediaType.Video
                            ' Answering No falls through to the disable below. The collected
                            ' folders are then discarded when the watchers are rebuilt.
                            If frmEZFPMessageBox.showEZFPMsgBox(If(_ezfpBackgroundContentCheck.changeType = WatcherChangeTypes.Created, "New videos found", "Video content has changed") + ", would you like to refresh?",
                                     CType(MsgBoxAdditionalStyle.Videos, MsgBoxStyle), MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "",
                                     False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                                ' current media type 
                                If _ezfpBackgroundContentCheck.mediaType <> mediaType Then
                                    ' switch to our content 
                                    toggleMainPanel(True, False)
                                End If

                                ' refresh 
                                ' make sure current same state 
                                refreshNewMovies(True, _ezfpBackgroundContentCheck.videoPaths, "", False)
                                ' Cleared after the refresh so the same folders are not passed
                                ' again on the next prompt.
                                _ezfpBackgroundContentCheck.videoPaths.Clear()
                                Exit Sub
                            End If

                        Case EZFPMediaType.Picture
                            If frmEZFPMessageBox.showEZFPMsgBox(If(_ezfpBackgroundContentCheck.changeType = WatcherChangeTypes.Created, "New images found", "Image content has changed") + ", would you like to refresh?",
                                                               CType(MsgBoxAdditionalStyle.Images, MsgBoxStyle), MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "",
                                                               False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                                ' current media type 
                                If _ezfpBackgroundContentCheck.mediaType <> mediaType Then
                                    ' switch to our content 
                                    toggleMainPanel(False, False)
                                End If

                                ' make sure current same state 
                                doAutoRefreshNewImages()
                                _ezfpBackgroundContentCheck.imagePaths.Clear()
                                Exit Sub
                            End If
                    End Select
                Else
                    Exit Sub
                End If
            End If

            ' disable watcher and return 
            disableContentFileSystemWatcher()
            Exit Sub
        Else
            ' regardless add watcher is disabled when form does NOT have the UI focus
            Try
                If Not myAppHasFocus Then
                    bDisableWatcher = False

                    ' add file system watcher
                    If Not bWatcherSetupTried And Not _ezfpBackgroundContentCheck.enabled Then
                        ' This is set before the database read, so an exception below still blocks
                        ' retries until focus returns and resets it.
                        bWatcherSetupTried = True

                        Dim videoPaths As New ArrayList, mPaths As ArrayList
                        ' helpful when user has chosen to move parent folder from 1 location to another since we can miss the deletion event, also, small subfolders overlapping 
                        ' multiple folders heavily weigh the watcher to the root folders making very slow perf 
                        ' we want to watch the root folders of OUR video directories 
                        Using db_connection As New SqlCeConnection
                            ' The raw query uses the Entity Framework context's own store
                            ' connection string, so it reads the same database. The cast throws if
                            ' db.Connection is not an EntityConnection; the outer Catch swallows
                            ' that and leaves no watchers.
                            db_connection.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                            Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND refresh = @refresh order by path ASC", db_connection)
                                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = EZFPMediaType.Video
                                cmd.Parameters.Add("@refresh", SqlDbType.Bit).Value = 1
                                db_connection.Open()
                                ' why are we using STREAMING here??? Because we need to watch the ROOT folder paths for changes & update our video collection 
                                ' * when that happens, orders our list to most level root folder. 
                                Using dr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                                    While dr.Read
                                        ' Duplicates and folders that no longer exist are skipped
                                        ' before any watcher is created. Contains compares the
                                        ' path strings case-sensitively.
                                        If Not videoPaths.Contains(dr("path")) AndAlso Directory.Exists(dr("path")) Then videoPaths.Add(dr("path"))
                                    End While
                                    dr.Close()
                                End Using
                            End Using
                            db_connection.Close()
                        End Using
                        mPaths = New ArrayList
                        mPaths = doCombineFolders(videoPaths, "")
                        videoPaths = doCombineFolders(mPaths, "")
                        mPaths.Clear()

                        ' strip out video paths that already exists when current parent watcher folder (by design unless UNC path?)
                        If videoPaths.Count > 0 Then
                            For i As Integer = 0 To videoPaths.Count - 1
                                doAddNewFileSystemWatcher(videoPaths(i).ToString, EZFPMediaType.Video)
                            Next
                            ' enabled is only set when at least one watcher was added. With none,
                            ' bWatcherSetupTried still blocks another attempt until focus returns.
                            _ezfpBackgroundContentCheck.foundFiles = False
                            _ezfpBackgroundContentCheck.enabled = True
                        End If

                        ' enable image watch?
                        If getBackgroundWatchImages() Then
                            ' getBackgroundWatchImages has just confirmed that navData.key is not
                            ' blank. This watcher does not include subfolders.
                            doAddNewFileSystemWatcher(navData.key, EZFPMediaType.Picture)
                            If Not _ezfpBackgroundContentCheck.enabled Then _ezfpBackgroundContentCheck.foundFiles = False
                            _ezfpBackgroundContentCheck.enabled = True
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            If bDisableWatcher And _ezfpBackgroundContentCheck.enabled Then
                ' disable watcher and return 
                disableContentFileSystemWatcher()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns true when our current image refresh view is our slider show timer won't be active when TV screen saver is engaged. 
    ''' </summary> 
    ''' <remarks></remarks>
    Private Function getBackgroundWatchImages() As Boolean
        Dim bResult As Boolean = False

        Try
            ' AndAlso checks navData.key against Nothing before Trim is called. Any exception
            ' yields False.
            If (iImagePage = EZFPPageType.Slider And Not g_ezfp_image_filters.hasFilters) AndAlso
                (bEZFPAllowImageRefresh And Not bViewingImageFavorites) _
                AndAlso Not IsNothing(navData.key) AndAlso navData.key.Trim.Length > 0 Then
                bResult = True
            End If
        Catch ex As Exception

        End Try
        Return bResult
    End Function


    ''' <summary>
    ''' Add our new Video, Image file path watcher
    ''' </summary> 
    ''' <remarks></remarks>
    Private Sub doAddNewFileSystemWatcher(path As String, ByVal mtype As Integer)
        If Not _ezfpBackgroundContentCheck.init Then
            _ezfpBackgroundContentCheck.init = True
            _ezfpBackgroundContentCheck.watchers = New Generic.Dictionary(Of String, EZFP_FileSystemWatcher)

            ' For example, "mp4; .AVI;mkv" loses its spaces and dots to become "mp4;AVI;mkv". It
            ' then gains a dot after each ";" and in front, and is lowercased to ".mp4;.avi;.mkv",
            ' the form the change handler compares with Path.GetExtension.
            _ezfpBackgroundContentCheck.videoFileFilter = "." + frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower(System.Globalization.CultureInfo.InvariantCulture)
            _ezfpBackgroundContentCheck.imageFileFilter = EZFP_IMAGE_FILE_TYPES
            _ezfpBackgroundContentCheck.videoPaths = New Collection
            _ezfpBackgroundContentCheck.imagePaths = New Collection
        End If

        ' Default string keys compare ordinally and case-sensitively, so a folder spelled with
        ' different case gets a second watcher.
        If Not _ezfpBackgroundContentCheck.watchers.ContainsKey(path) Then
            Dim watcher As New EZFP_FileSystemWatcher
            watcher.Path = path
            watcher.mediaType = mtype

            ' Watch for changes in LastAccess and LastWrite times, a creation or deletion of a file
            watcher.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.DirectoryName Or NotifyFilters.LastWrite Or NotifyFilters.LastAccess
            Select Case mtype
                Case EZFPMediaType.Video
                    ' Video roots are watched with all their subfolders; the picture folder is
                    ' watched only at its top level.
                    watcher.IncludeSubdirectories = True
                Case EZFPMediaType.Picture
                    watcher.IncludeSubdirectories = False
            End Select

            ' Add event handlers.
            AddHandler watcher.Changed, AddressOf ezfpFileSystemWatcher_OnChanged
            ' All four events share one handler. For Renamed, FullPath holds the new name.
            AddHandler watcher.Created, AddressOf ezfpFileSystemWatcher_OnChanged
            AddHandler watcher.Deleted, AddressOf ezfpFileSystemWatcher_OnChanged
            AddHandler watcher.Renamed, AddressOf ezfpFileSystemWatcher_OnChanged

            ' Begin watching.
            watcher.EnableRaisingEvents = True

            ' Add to collection for tracking.
            _ezfpBackgroundContentCheck.watchers.Add(path, watcher)
        End If
    End Sub


    ''' <summary>
    ''' Event listener when our EZFP_FileSystemWatcher detects a change 
    ''' </summary> 
    ''' <param name="source"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ezfpFileSystemWatcher_OnChanged(source As Object, e As IO.FileSystemEventArgs)
        ' This runs on a watcher thread, not the UI thread. It only records flags and folders,
        ' which the focus handler reads later. An exception escaping here would be unhandled on
        ' that thread, so all of them are swallowed.
        Try
            Dim strArray As String(), searchExt As String
            Dim bContinue As Boolean = False
            ' This is the folder holding the changed item, for pictures as well as videos.
            Dim videoPath As String = IO.Path.GetDirectoryName(e.FullPath)

            ' check for video files
            If Not bContinue Then
                strArray = Split(_ezfpBackgroundContentCheck.videoFileFilter, ";", -1, CompareMethod.Binary)
                For Each elem As String In strArray
                    searchExt = elem ' alternate way to enumerate thru a string array without changing the contents of the array showstopper bug
                    If LCase(System.IO.Path.GetExtension(e.FullPath)).Equals(LCase(searchExt)) Then
                        bContinue = True
                        ' flag found file is a video 
                        _ezfpBackgroundContentCheck.foundFiles = True
                        _ezfpBackgroundContentCheck.mediaType = EZFPMediaType.Video
                        _ezfpBackgroundContentCheck.changeType = e.ChangeType
                        SyncLock _videoPathsLock
                            If Not _ezfpBackgroundContentCheck.videoPaths.Contains(videoPath) Then
                                ' Contains checks the key first because adding an existing key to a
                                ' Collection throws.
                                _ezfpBackgroundContentCheck.videoPaths.Add(videoPath, videoPath)
                            End If
                        End SyncLock
                        Exit For
                    End If
                Next
            End If

            ' check for picture files
            If Not bContinue AndAlso getBackgroundWatchImages AndAlso Not e.FullPath.EndsWith("_mtn.jpg") Then
                ' Removing "*" turns a pattern list such as "*.jpg;*.png" into ".jpg;.png", the
                ' form GetExtension returns.
                strArray = Split(_ezfpBackgroundContentCheck.imageFileFilter.Replace("*", ""), ";", -1, CompareMethod.Binary)
                ' Picture changes count only when filterPic returns False.
                If Not filterPic(e.FullPath, EZFP_IMAGE_FILTER) Then
                    For Each elem As String In strArray
                        searchExt = elem ' alternate way to enumerate thru a string array without changing the contents of the array showstopper bug
                        If LCase(System.IO.Path.GetExtension(e.FullPath)).Equals(LCase(searchExt)) Then
                            ' flag found file is an image 
                            _ezfpBackgroundContentCheck.foundFiles = True
                            _ezfpBackgroundContentCheck.mediaType = EZFPMediaType.Picture
                            _ezfpBackgroundContentCheck.changeType = e.ChangeType
                            SyncLock _videoPathsLock
                                If Not _ezfpBackgroundContentCheck.imagePaths.Contains(videoPath) Then
                                    _ezfpBackgroundContentCheck.imagePaths.Add(videoPath, videoPath)
                                End If
                            End SyncLock
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region 'Form Events



End Class 'MainForm
