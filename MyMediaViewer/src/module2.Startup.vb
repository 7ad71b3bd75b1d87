Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' The start of the program after frmSplash (Timer1_Tick): database, settings, password, licence,
''' library caches and the main window with its first page.
''' </summary>
Partial Module module2

#Region "Start-up"

    ''' <summary>
    ''' Runs once from frmSplash.Timer1_Tick; the splash is hidden when it returns. The database
    ''' comes first because the settings, the password, the licence state and the caches are kept
    ''' in it; the main window is shown last, on the loaded library.
    ''' </summary>
    Public Sub MainStartup()
        Try
            ' Database: the user's default one, then the one picked in frmDatabase. The video
            ' thumbnail store, which frmDatabase reads when it loads, opens through the connection
            ' of the database in use, so the default one is opened first.
            doStartupStatus("Loading database")
            If g_ezfpDatabases.Count = 0 Then doInitDatabases()
            If Not doStartupConnectDatabase() Then Exit Sub
            If Not My.Settings.BypassDBPrompt AndAlso Not isDatabaseChosenByCommandLine() Then
                Dim defaultDB As String = ezfpDBName
                switchEZFPDatabase(False)
                If Not LCase(ezfpDBName).Equals(LCase(defaultDB)) Then
                    If Not doStartupConnectDatabase() Then Exit Sub
                End If
            End If
            ezfpVideoClipFolder = ezfpCacheFolder & "\ccache\"

            ' Settings: configuration() fills the settings window and the globals from the
            ' configsettings rows; only after it may changed settings be written back.
            doStartupStatus("Loading settings")
            frmSettings.configuration()
            ' The Movie Thumbnailer window, made by configuration()'s recolouring with "Plugin
            ' directory" ticked, shows and applies the saved choice.
            doLoadMTNSettings()
            bypassUpdateConfig = False
            doLoadGridColumnData()

            ' Login password (Settings > password), read by configuration().
            If security_pwd <> "" Then
                If frmSecurity.ShowDialog() <> DialogResult.OK Then
                    cleanupAndUnload("", False)
                    Exit Sub
                End If
            End If

            ' The caches of the last run are used only when that run ended through
            ' cleanupAndUnload; until this one does, the next start rebuilds them.
            g_AppLifecycleComplete = (getConfigValueByParam("applifecycle") = "1")
            setConfigValueByParam("applifecycle", "0", Nothing, False, True)

            ' Registration and trial, measured against the local date at start.
            doStartupStatus("Checking registration")
            RWEORewpr9085FSSe45(Date.Today, False, False, False, True, False)

            doStartupStatus("Loading library")
            doLoadCustomMediaPlayerSettings()
            If Not doGetMediaFolderCache() Then refreshPaths()
            frmMain.getQAImageFolders()
            frmMain.getAllFavoriteFolders()
            updateTagInformation()

            ' Main window and its first page, the video list; the picture panel comes back on top
            ' when it was the one shown last ("ezfppanelview", written by doMainPanelTransition).
            doStartupStatus("Starting")
            Dim lastPanelView As String = getConfigValueByParam("ezfppanelview")
            frmMain.initTrayIcon()
            frmMain.doSetupMenuItems()
            If hasMainContainer Then
                doBorderLessContainer(True)
            Else
                frmMain.maximizeMe()
            End If
            frmMain.Show()
            frmMain.initControlsPostLoad()
            ' Side panels as the last run left them (cleanupAndUnload saves them).
            frmMain.doLoadSidebarPanelSettings()
            frmMain.toggleMainPanel(True, True)
            refreshVideoRecordset(False, True)
            ' A new library opens on the video category page, which shows the setup wizard.
            If getFirstTimeUserParam(0) <> "3" Then
                frmMain.doGenerateVideoCategoryPage()
            Else
                frmMain.doGenerateVideoPage("ALL", 1, "", False, False, "", 0, False)
            End If
            If lastPanelView = "1" Then
                frmMain.toggleMainPanel(False, True)
                frmMain.doHomePictures()
            End If

            ' A trial that has ended shows its notice now; the program then runs restricted.
            NHpMmXPs93x7B8r2derJ1ntHX()

            bLoadInitComplete = True
            ' "Always check for updates on startup" (Settings' "autoupdate", or the update window's box):
            ' the background check, which speaks only of a newer version or of the server's error.
            If frmSettings.chkAutoUpdate.Checked Then QwKSCCBioTljpLgpFZiGdZevj(False)
            LogIt("Startup complete", False, True)

            ' Started with a video file (-open FILE, or a file path): play it.
            If ezfpLaunchVideo.Length > 0 Then frmMain.doLaunchVideo()

        Catch ex As Exception
            LogIt("Startup error: " & ex.ToString, False, True)
            MsgBox(ex.ToString)
            cleanupAndUnload("", False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens ezfpDBName (the default database when none is set) and the cache folders that follow
    ''' it; when it cannot be opened the program ends.
    ''' </summary>
    Private Function doStartupConnectDatabase() As Boolean
        connectDatabase(db, True)
        If IsNothing(db) OrElse db.Connection.State <> ConnectionState.Open Then
            cleanupAndUnload("", False)
            Return False
        End If
        doInitThumbnailCache()
        Return True
    End Function

    Private Sub doStartupStatus(ByVal msg As String)
        LogIt(msg, False, True)
        Try
            frmSplash.updateStatus(msg)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when frmSplash took the database from "-database NAME": it saves a listed NAME as the
    ''' default database, which then opens without the database prompt.
    ''' </summary>
    Private Function isDatabaseChosenByCommandLine() As Boolean
        Try
            Dim args = My.Application.CommandLineArgs
            If args.Count < 2 OrElse args(0).ToLower <> "-database" Then Return False
            Dim userDB As String = args(1).Replace("\", "").Replace("/", "").Replace(".sdf", "") & ".sdf"
            Return LCase(userDB).Equals(LCase(My.Settings.defaultUserDatabase))
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Grid columns"

    ''' <summary>
    ''' Columns of the video and picture grids as videogrid_doSaveGridColumnData and
    ''' picturegrid_doSaveGridColumnData save them ("ezfpvideogridcolumns1", 2... and
    ''' "ezfppicturegridcolumns1", 2...: name:id:width:visibility, comma separated, in pieces of
    ''' 200 characters). Columns without a saved entry keep their default and come last.
    ''' </summary>
    Public Sub doLoadGridColumnData()
        ' The ids are those the grids render (videogrid_doRenderColumnData,
        ' picturegrid_doRenderColumnData) and the names those of the sort menu; thumb, id,
        ' checksum, bookmarks and irating are data columns the grids never show.
        loadGridColumnParams("ezfpvideogridcolumns", g_videoGridColumnParams,
            "#:itemnum:50:visible,Thumbnail:thumbnail:120:visible,Filename:filename:250:visible,Title:title:200:visible," &
            "Length:length:80:visible,Filesize:filesize:80:visible,Dimensions:width:90:visible,Kbps:kbps:80:visible," &
            "FPS:fps:60:hidden,Type:extension:60:visible,Created date:filedate:130:visible,Added date:addeddate:130:visible," &
            "Rating:rating:90:visible,Views:plays:60:visible,MPAA:mpaa:60:hidden,Category:category:120:hidden," &
            "Path:fullpath:250:hidden,Tags:tags:200:hidden,Cast:cast:200:hidden,Playlists:playlists:150:hidden," &
            "thumb:thumb:0:hidden,id:id:0:hidden,checksum:checksum:0:hidden,bookmarks:bookmarks:0:hidden,irating:irating:0:hidden")
        loadGridColumnParams("ezfppicturegridcolumns", g_pictureGridColumnParams,
            "#:itemnum:50:visible,Thumbnail:thumbnail:120:visible,Filename:filename:250:visible,Title:title:200:visible," &
            "Filesize:filesize:80:visible,Dimensions:dimensions:100:visible,Type:type:60:visible,Created date:filedate:130:visible," &
            "Rating:rating:90:visible,Category:category:120:hidden,Path:fullpath:250:hidden,Tags:tags:200:hidden," &
            "thumb:thumb:0:hidden,id:id:0:hidden,irating:irating:0:hidden")
    End Sub

    Private Sub loadGridColumnParams(ByVal param As String, ByVal columns As Dictionary(Of String, ezfpGridColumnParams), ByVal defaults As String)
        Dim defaultColumns As Dictionary(Of String, ezfpGridColumnParams) = parseGridColumns(defaults, Nothing)

        Dim saved As String = ""
        Dim n As Integer = 1
        Do
            Dim piece As String = getConfigValueByParam(param & n)
            If piece = "" Then Exit Do
            saved &= piece
            n += 1
        Loop

        columns.Clear()
        ' Only known ids, each once: pieces left over from a longer earlier save are dropped.
        For Each c As ezfpGridColumnParams In parseGridColumns(saved, defaultColumns).Values
            columns.Add(c.columnId, c)
        Next
        For Each c As ezfpGridColumnParams In defaultColumns.Values
            If Not columns.ContainsKey(c.columnId) Then columns.Add(c.columnId, c)
        Next
    End Sub

    Private Function parseGridColumns(ByVal s As String, ByVal knownColumns As Dictionary(Of String, ezfpGridColumnParams)) As Dictionary(Of String, ezfpGridColumnParams)
        Dim columns As New Dictionary(Of String, ezfpGridColumnParams)
        For Each entry As String In Split(s, ",")
            Dim v() As String = Split(entry, ":")
            If v.Length <> 4 OrElse Not IsNumeric(v(2)) Then Continue For
            If Not IsNothing(knownColumns) AndAlso Not knownColumns.ContainsKey(v(1)) Then Continue For
            If columns.ContainsKey(v(1)) Then Continue For
            Dim c As ezfpGridColumnParams
            c.columnName = v(0)
            c.columnId = v(1)
            c.columnWidth = CInt(v(2))
            c.columnVisibility = If(v(3) = "hidden", "hidden", "visible")
            columns.Add(c.columnId, c)
        Next
        Return columns
    End Function

#End Region

#Region "Other copies of the program (Mono)"

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal display As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XDefaultRootWindow(ByVal display As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XQueryTree(ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef nchildren As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XFetchName(ByVal display As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XFree(ByVal data As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XGetWindowAttributes(ByVal display As IntPtr, ByVal w As IntPtr, ByVal attributes As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Copies of this program run by Mono. Mono names its own process after the program but every
    ''' other Mono process "mono"; their command line names the program file. Only copies of this
    ''' program file count (Mono maps the file it runs, /proc/ID/maps): a string handed over goes
    ''' to the messages folder beside the program, which a copy elsewhere never reads.
    ''' </summary>
    Public Function getMonoCopiesOfMe() As List(Of Process)
        Dim copies As New List(Of Process)
        If IsNothing(Type.GetType("Mono.Runtime")) Then Return copies
        Dim exeName As String = Path.GetFileName(Application.ExecutablePath)
        For Each p As Process In Process.GetProcesses()
            Try
                If p.ProcessName.StartsWith("mono") Then
                    Dim cmdline As String = "/proc/" & p.Id & "/cmdline"
                    If File.Exists(cmdline) AndAlso File.ReadAllText(cmdline).Split(ChrW(0)).Any(Function(a) Path.GetFileName(a).Equals(exeName, StringComparison.OrdinalIgnoreCase)) AndAlso
                        File.ReadAllText("/proc/" & p.Id & "/maps").Contains(" " & Application.ExecutablePath & vbLf) Then
                        copies.Add(p)
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Return copies
    End Function

    ''' <summary>
    ''' FindWindow where there is no user32: the X11 top-level window titled windowName (also one
    ''' level down, below a window manager's frame); IntPtr.Zero when there is none.
    ''' </summary>
    Public Function findX11Window(ByVal windowName As String) As IntPtr
        Dim found As IntPtr = IntPtr.Zero
        Try
            Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
            If display = IntPtr.Zero Then Return IntPtr.Zero
            Try
                found = findX11ChildWindow(display, XDefaultRootWindow(display), windowName, 2)
            Finally
                XCloseDisplay(display)
            End Try
        Catch ex As Exception
        End Try
        Return found
    End Function

    Private Function findX11ChildWindow(ByVal display As IntPtr, ByVal parentWindow As IntPtr, ByVal windowName As String, ByVal levels As Integer) As IntPtr
        Dim root As IntPtr, parent As IntPtr, children As IntPtr
        Dim n As Integer
        If XQueryTree(display, parentWindow, root, parent, children, n) = 0 Then Return IntPtr.Zero
        Dim found As IntPtr = IntPtr.Zero
        Try
            For i As Integer = 0 To n - 1
                Dim w As IntPtr = Marshal.ReadIntPtr(children, i * IntPtr.Size)
                Dim name As IntPtr
                If XFetchName(display, w, name) <> 0 AndAlso name <> IntPtr.Zero Then
                    Dim title As String = Marshal.PtrToStringAnsi(name)
                    XFree(name)
                    If title = windowName AndAlso isX11WindowShown(display, w) Then
                        found = w
                        Exit For
                    End If
                End If
                If levels > 1 Then
                    found = findX11ChildWindow(display, w, windowName, levels - 1)
                    If found <> IntPtr.Zero Then Exit For
                End If
            Next
        Finally
            If children <> IntPtr.Zero Then XFree(children)
        End Try
        Return found
    End Function

    ''' <summary>
    ''' True when the window is mapped and viewable: a closed form or dialog may keep its hidden
    ''' window (map_state of XWindowAttributes, after 10 ints, 5 longs or pointers and 2 Bools).
    ''' </summary>
    Private Function isX11WindowShown(ByVal display As IntPtr, ByVal w As IntPtr) As Boolean
        Const IsViewable As Integer = 2
        Dim attributes As IntPtr = Marshal.AllocHGlobal(256)
        Try
            If XGetWindowAttributes(display, w, attributes) = 0 Then Return False
            Return Marshal.ReadInt32(attributes, If(IntPtr.Size = 8, 92, 68)) = IsViewable
        Finally
            Marshal.FreeHGlobal(attributes)
        End Try
    End Function

#End Region

End Module
