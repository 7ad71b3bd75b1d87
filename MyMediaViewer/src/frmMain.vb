' Keeps the main window's size and position and runs the video folder refresh. initFormProps and
' saveFormProps read and write the same four container config keys; saving happens in FormClosing,
' and restoring falls back to a centred window at 75% of the screen. refreshNewMovies gathers
' video folders, either from the caller or from the SQL CE paths table. It flags existing movies
' under those folders for deletion, scans each folder, and then deletes or unflags the rows still
' marked. It then rebuilds the video page and queues thumbnails. Shared globals such as
' bRefreshingMovies, bMakeThumbs and bRunEZFPAutoRefresh carry state between these steps and the
' rest of the program.
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements MyMediaViewer.FormSnapToggleFullScreen

    Private Property onmouseoutevent As String

    ''' <summary>
    ''' Width and height are set before left and top because the fallback centring below uses the
    ''' new Me.Width and Me.Height. Each stored value is used only when it is non-empty and
    ''' bEZFPUseDefaultPositions is off. The string is converted implicitly to a number, so it must
    ''' hold one.
    ''' </summary>
    Public Sub initFormProps() Implements MyMediaViewer.FormSnapToggleFullScreen.initFormProps
        Dim v As String = getConfigValueByParam("containerwidth")
        If v <> "" And Not bEZFPUseDefaultPositions Then
            Me.Width = v
        Else
            ' The fallback is 75% of the working area of the screen the form is on; for example,
            ' 1920 pixels wide gives 1440.
            Me.Width = Screen.FromControl(Me).WorkingArea.Width * 0.75
        End If
        v = getConfigValueByParam("containerheight")
        If v <> "" And Not bEZFPUseDefaultPositions Then
            Me.Height = v
        Else
            Me.Height = Screen.FromControl(Me).WorkingArea.Height * 0.75
        End If
        v = getConfigValueByParam("containerleft")
        If v <> "" And Not bEZFPUseDefaultPositions Then
            ' On the first call only, a saved left beyond the primary screen's working width is
            ' shifted back by that width; for example, 2500 on a 1920-wide primary screen becomes
            ' 580. Once bEZFPMainContainerInit is set, the saved value is used as is.
            If bEZFPMainContainerInit = False Then
                If CInt(v) > Screen.PrimaryScreen.WorkingArea.Width Then
                    Me.Left = CInt(v) - Screen.PrimaryScreen.WorkingArea.Width
                Else
                    Me.Left = v
                End If
            Else
                Me.Left = v
            End If
        Else
            ' This centres the form using the width just set; for example, (1920 - 1440) / 2 =
            ' 240.
            Me.Left = (Screen.FromControl(Me).WorkingArea.Width - Me.Width) / 2
        End If
        v = getConfigValueByParam("containertop")

        If v <> "" And Not bEZFPUseDefaultPositions Then
            ' The same first-call wrap as for left, applied to height; for example, 1300 on a
            ' 1040-high primary working area becomes 260.
            If bEZFPMainContainerInit = False Then
                If CInt(v) > Screen.PrimaryScreen.WorkingArea.Height Then
                    Me.Top = CInt(v) - Screen.PrimaryScreen.WorkingArea.Height
                Else
                    Me.Top = v
                End If
            Else
                Me.Top = v
            End If
        Else
            Me.Top = (Screen.FromControl(Me).WorkingArea.Height - Me.Height) / 2
        End If
        meControlHover = 0
        ' Setting this flag means later calls apply saved positions directly, without the
        ' primary-screen wrap.
        bEZFPMainContainerInit = True
    End Sub
    ''' <summary>
    ''' Writes the current bounds under the keys initFormProps reads, so a later init restores this
    ''' geometry unless default positions are forced.
    ''' </summary>
    Public Sub saveFormProps() Implements MyMediaViewer.FormSnapToggleFullScreen.saveFormProps
        setConfigValueByParam("containerwidth", Me.Width, Nothing, False, False)
        setConfigValueByParam("containerheight", Me.Height, Nothing, False, False)
        setConfigValueByParam("containerleft", Me.Left, Nothing, False, False)
        setConfigValueByParam("containertop", Me.Top, Nothing, False, False)
    End Sub
    Private WithEvents Tray As NotifyIcon
    Public WithEvents MainMenu As CustomizableContextMenuStrip
    Private WithEvents mnuDisplayForm As ToolStripMenuItem
    Private WithEvents mnuCheckUpdates As ToolStripMenuItem
    Public WithEvents mnuSlideShowTray As ToolStripMenuItem
    Private WithEvents mnuExit As ToolStripMenuItem

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.Style = cp.Style Or &H20000L ' minimize box
            ' Adds class style bit 0x8 (CS_DBLCLKS), so the window class receives double-click
            ' messages.
            cp.ClassStyle = cp.ClassStyle Or &H8
            Return cp
        End Get
    End Property
    ''' <summary>
    ''' Menu colours are stored as hex without the leading '#', so it is prepended before
    ''' translation; nothing happens until MainMenu exists.
    ''' </summary>
    Public Sub toggleTrayIconImageMenu()
        If Not IsNothing(MainMenu) Then
            MainMenu.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            MainMenu.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        End If
    End Sub
    ''' <summary>
    ''' Registers process-wide handlers for UI-thread exceptions and for exceptions on other
    ''' threads; it has to run before forms start for those exceptions to reach the handlers.
    ''' </summary>
    Public Shared Sub Main_Startup()
        AddHandler Application.ThreadException, AddressOf Form1_UIThreadException
        ' Occurs when an exception is thrown in an unhandled thread within a windows forms application
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
    End Sub
    Public Sub recolorMe()
        doGlobalRecolorMe(Me)
    End Sub


    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' A non-zero g_ApplicationExit means an exit was already requested through the settings
        ' dialog, which ran cleanupAndUnload itself.
        If g_ApplicationExit = 0 Then
            cleanupAndUnload("", False)
        End If
    End Sub
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the content browser is downloading; in that case nothing is
        ' saved and no hotkeys are released.
        If frmInternetContentBrowser.isDownloading() Then
            e.Cancel = True
            Exit Sub
        End If
        If hasMainContainer Then
            saveFormProps()
        End If
        ' Releases the show and hide hotkeys under ids 100 and 200, using the key text currently
        ' in the settings form.
        ToggleApplicationHotKey(Me.Handle, False, frmSettings.txtShowMeHotKey.Text, 100, False)
        ToggleApplicationHotKey(Me.Handle, False, frmSettings.txtHideMeHotkey.Text, 200, False)
        e.Cancel = False
    End Sub
    ''' <summary>
    ''' Finds the first settings tab whose caption matches _text, ignoring case, and opens the
    ''' dialog on it; if no tab matches, nothing opens.
    ''' </summary>
    Public Sub displaySettingsByValue(_text As String, Optional frm As Form = Nothing)
        Dim idx As Integer = -1
        For xx = 0 To frmSettings.TabControl1.TabPages.Count - 1
            If LCase(frmSettings.TabControl1.TabPages(xx).Text).Equals(LCase(_text)) Then
                idx = xx
                Exit For
            End If
        Next
        If idx > -1 Then
            displaySettings(idx, frm)
        End If
    End Sub
    ''' <summary>
    ''' The tab index goes into settingsTab before the modal dialog opens. If the dialog is already
    ''' visible, the call does nothing.
    ''' </summary>
    Public Sub displaySettings(t As Integer, Optional frm As Form = Nothing)
        'frm can be passed if needed... if null then we just use frmMain

        If Not frmSettings.Visible Then
            settingsTab = t
            If IsNothing(frm) Then
                frm = Me
            End If

            CenterForm(frm)

            frmSettings.ShowDialog()
            If g_ApplicationExit > 0 Then
                ' Exit code 1 runs cleanup with an empty argument and code 2 with "1"; any other
                ' non-zero code does nothing here.
                Select Case g_ApplicationExit
                    Case 1
                        cleanupAndUnload("", False)
                    Case 2
                        cleanupAndUnload("1", False)
                End Select
            Else

                ' The flag is cleared before the tag refresh, so a dialog session triggers one
                ' refresh at most.
                If bUpdateSearchCriteria Then
                    bUpdateSearchCriteria = False
                    updateTagInformation(True)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Centres frmSettings, not frm, within the working area of the screen holding frm's top-left
    ''' corner; for example, an area at left 0 and 1920 wide with an 800-wide dialog gives x = 560.
    ''' Any exception is swallowed and the dialog keeps its old location.
    ''' </summary>
    Private Sub CenterForm(frm As Form)
        Dim x As Integer, y As Integer, rect As Rectangle
        Try
            rect = System.Windows.Forms.Screen.FromPoint(frm.Location).WorkingArea
            x = rect.Left + (rect.Width - frmSettings.Width) \ 2
            y = rect.Top + (rect.Height - frmSettings.Height) \ 2
            frmSettings.Location = New Point(x, y)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doClearImageTransitionImages()
        hasVideoTransitionImage = False
        hasImageTransitionImage = False
    End Sub
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Transition images are dropped on every resize, since they were captured at the old size.
        doClearImageTransitionImages()

        ' A real maximize is replaced by maximizeMe when windowless mode is allowed; every other
        ' resize relays out the controls and restores the icon.
        If Me.WindowState = FormWindowState.Maximized And bAllowWindowlessForm Then
            maximizeMe()
        Else
            resizeControls()
            Me.ShowIcon = True
            Me.Icon = My.Resources.EZFP1
        End If
    End Sub

    ''' <summary>
    ''' Sets the form borderless and Normal and sizes it to the screen's working area, which leaves
    ''' the taskbar visible. bypassResize stays true while these changes raise further Resize
    ''' events, then one explicit resizeControls lays out the final size.
    ''' </summary>
    Public Sub maximizeMe()
        bypassResize = True
        AmIMaximized = True
        Me.FormBorderStyle = FormBorderStyle.None
        Me.WindowState = FormWindowState.Normal
        Me.Bounds = Screen.FromControl(Me).WorkingArea
        Me.Height = Screen.FromControl(Me).WorkingArea.Height
        pnlBottomBorder.Visible = False
        pnlRightBorder.Visible = False
        pnlLeftBorder.Visible = False
        bypassResize = False
        resizeControls()
        Me.BringToFront()
    End Sub
    ''' <summary>
    ''' Runs the whole video refresh: optional prompt, folder collection, deletion marking,
    ''' directory scan, deletion sweep, page rebuild and thumbnail queue. The flags set along the
    ''' way are reset at the end.
    ''' </summary>
    Public Sub refreshNewMovies(Optional bypassprompt As Boolean = False, Optional inVideoPaths As Collection = Nothing, Optional filename As String = "", Optional reloadVideoObject As Boolean = False)
        Dim foldersToProcess As ArrayList
        Dim Results As Integer
        Dim iccnt As Integer
        LogIt("Refreshing videos", False, False)
        doToggleRefreshButton(False, "", "", False)
        If bSlideShowOn Then
            frmMaxPic.unloadme()
        End If

        ' The prompt appears only when the refresh-prompt setting contains "always" and the caller
        ' did not bypass it. Answering No returns before any database change; other results
        ' continue without setting bMakeThumbs.
        If Not bypassprompt Then
            If InStr(LCase(frmSettings.cmboRefreshPrompt.Text), "always") > 0 Then
                Results = frmEZFPMessageBox.showEZFPMsgBox("Do you want to refresh and make thumbnails for all new videos found?" & vbNewLine & vbNewLine & "Note: You can turn off this prompt in the Video Settings.", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Select Case Results
                    Case MsgBoxResult.Yes
                        bMakeThumbs = True
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
            Else
                bMakeThumbs = True
            End If
        Else
            bMakeThumbs = True
        End If
        Me.BringToFront()
        ' The timer stays off during the refresh and is re-enabled at the end only for manual
        ' refreshes.
        Timer1.Enabled = False
        colImportErrors.Clear()
        KillVidProcess(False)
        doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        foldersToProcess = New ArrayList
        iccnt = 0

        ' Caller-supplied paths are taken as given, with no duplicate check. The one-time refresh
        ' flag is cleared for each of these paths after addSlash normalises it.
        If Not IsNothing(inVideoPaths) Then
            For Each v As Object In inVideoPaths
                If Not IsNothing(v) Then
                    foldersToProcess.Add(v)
                    ExecSQL("UPDATE paths SET refreshonce = {0} WHERE refreshonce = {1} and mtype = {2} and path = {3}", New Object() {0, 1, 0, addSlash(v.ToString())})
                End If
            Next
        Else
            ' Opens a separate SQL CE connection on the entity model's store connection string.
            ' Auto-refresh takes every mtype 0 path; otherwise only paths flagged refresh or
            ' refreshonce are taken. Duplicate paths are skipped.
            Using cn As New SqlCeConnection
                cn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

                Using SQLCmd2 As New SqlCeCommand
                    SQLCmd2.Connection = cn
                    SQLCmd2.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                    If bRunEZFPAutoRefresh Then
                        SQLCmd2.CommandText = "SELECT * FROM paths WHERE mtype = @mtype order by path ASC"
                    Else
                        SQLCmd2.CommandText = "SELECT * FROM paths WHERE mtype = @mtype AND (refresh = 1 or refreshonce = 1) order by path ASC"
                    End If
                    cn.Open()

                    Using rdr As SqlCeDataReader = SQLCmd2.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If rdr.HasRows Then
                            While rdr.Read
                                If Not foldersToProcess.Contains(rdr.Item("path")) Then
                                    foldersToProcess.Add(rdr.Item("path"))
                                End If
                            End While
                        End If
                        rdr.Close()
                    End Using
                End Using
                cn.Close()
                ' One-time refresh flags for all mtype 0 paths are cleared here, so each such
                ' folder is picked up once.
                ExecSQL("UPDATE paths SET refreshonce = {0} WHERE refreshonce = {1} and mtype = {2}", New Object() {0, 1, 0})
            End Using
        End If

        ' we want to remove all movies from the database not found at this point in the disk
        ' LOOP THROUGH OUR COLLECTION OF FOLDERS!!!
        If IsNothing(inVideoPaths) And (frmSettings.chkAlwaysCheckForDeletedMovies.Checked Or bRunEZFPAutoRefresh) Then
            For Each pt As Object In foldersToProcess
                ExecSQL("UPDATE movies SET deleteit = {0} where fullpath like {1} ", New Object() {True, pt.ToString() & "%"})
            Next pt
        End If

        bRefreshingMovies = True
        showCursor(CurrentCursor.WAIT)

        ' The thumbnail maker and its placeholder image are prepared only when thumbnails are not
        ' made on demand.
        If Not g_OnDemandVideoThumbnails Then
            With frmMakeVidThumbs
                .init(False)
            End With
            doCreateEZFPThumbPlaceHolderImage()
        End If

        prepareMediaContentRefresh(False, True)

        If foldersToProcess.Count > 0 Then

            ' First-time-user parameter 0 is set to "3" once there are folders to process.
            If getFirstTimeUserParam(0) <> "3" Then
                setFirstTimeUserParam(0, "3")
            End If
            doToggleMainControls(False)
            ' Main controls stay disabled during the scan. The loop stops at the first folder
            ' whose scan returns False, and iccnt counts the folders after which g_NewContentFound
            ' was true.
            For Each fldr As Object In foldersToProcess
                If Not IsNothing(fldr) Then
                    If Not getMediaContentByDirectory(fldr.ToString(), 2, False, filename, -1, True) Then
                        Exit For
                    Else
                        If g_NewContentFound Then iccnt = iccnt + 1
                    End If
                End If
            Next
            doToggleMainControls(True)
        End If
        If IsNothing(inVideoPaths) And (frmSettings.chkAlwaysCheckForDeletedMovies.Checked Or bRunEZFPAutoRefresh) Then
            ' If the background worker was cancelled, flags are reset instead of deleted, so
            ' movies in unscanned folders survive. The cancel flag is then cleared for the next
            ' run.
            If backgroundMediaWorkerObject.cancel Then
                ExecSQL("UPDATE movies SET deleteit = {0} WHERE deleteit = {1}", New Object() {False, True})
            Else
                ExecSQL("DELETE movies WHERE deleteit = {0}", New Object() {True})
            End If
        End If
        backgroundMediaWorkerObject.cancel = False
        saveDBConn(True, False, False, True)
        FlushMemory()

        ' With new content found, filters are cleared and page 1 of all videos is regenerated from
        ' a fresh recordset; otherwise the current page is rebuilt.
        If reloadVideoObject Then
            doReloadVideoObject(True, False)
        Else
            If iccnt > 0 Then
                clearSearchFilters(True, False, False, False, False, False)

                ensureAllVideosIsChecked()

                doClearNavigationVideoDataCache(False)
                refreshVideoRecordset(False, True)
                doGenerateVideoPage("ALL", 1, "", False, False, "", 0, False)
            Else
                rebuildVideoPage()
            End If


        End If


        If Not g_OnDemandVideoThumbnails Then
            ' Batch generation starts from the first queued item, MTQ(0), which is highlighted
            ' first. The maker is set to make thumbnails only where needed and without messages.
            If frmMakeVidThumbs.lstThumbQueue.Items.Count > 0 Then
                ' begin the thumbnail generation
                showCursor(CurrentCursor.WAIT)
                Call highlightMovieInListAndPage(MTQ(0).ID, False, MTQ(0).url, False, False)
                With frmMakeVidThumbs
                    .totalcnt = .lstThumbQueue.Items.Count
                    .updateSingle = False
                    .suppressMsg = True
                    .onlyIfNeeded = True
                    .customThumbnails = False
                    .rbMakeThumbsSelection2.Checked = True
                    initVideoThumbMaker(Me, 0, 0)
                End With
                showCursor(CurrentCursor.NORMAL)
                frmDidYouKnow.showTips(2, Me, False, False, False, False, Nothing, "")
                doGenerateVideoPage("ALL", 1, "", False, False, "", 0, False)
            End If
        End If
        If g_videoGridTotalItems > 0 Then
            doUnselectAllMovies(False)
        End If

        bRefreshingMovies = False
        displayStatus("", False, -1, False)

        bMakeThumbs = False

        ' Auto-refresh leaves the timer off and shows no message; doFullEZFPRefresh controls that
        ' flag.
        If Not bRunEZFPAutoRefresh Then
            Timer1.Enabled = True
            showEZFPMessage(1)
        End If
    End Sub
    Public Sub doHideVideoScenePanel()
        ' doToggleScenesVideoPanel toggles the panel, so it is called only while the panel is
        ' expanded.
        If Not g_sidebarPanelSettings.vidScenesPanelCollapsed Then
            doToggleScenesVideoPanel(True)
        End If
    End Sub
    ''' <summary>
    ''' The folder is skipped when its text contains, case-insensitively, any cached video folder
    ''' path; for example, C:\Videos\Kids\ contains C:\Videos\. With validateFolderExistsBothWays,
    ''' it is also skipped when a cached path contains the folder. Otherwise it is added as an mtype
    ''' 0 path and the path list is refreshed.
    ''' </summary>
    Public Sub doAddVideoFolderIfItDoesntExist(folder As String, Optional validateFolderExistsBothWays As Boolean = True, Optional categoryid As Integer = -1)

        folder = addSlash(folder)

        Dim addDir As Boolean = True
        For Each kvp In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
            For Each fldr In kvp.Value
                If UCase(folder).Contains(UCase(fldr.path)) Then
                    addDir = False
                    Exit For
                Else
                    If validateFolderExistsBothWays Then
                        If UCase(fldr.path).Contains(UCase(folder)) Then
                            addDir = False
                            Exit For
                        End If
                    End If
                End If
            Next
            If Not addDir Then Exit For
        Next
        If addDir Then
            doAddMediaPath(folder, 0, categoryid, "", "", True, False, False, False)
            refreshPaths(2, False)
        End If

    End Sub
    ''' <summary>
    ''' Single-folder version of refreshNewMovies: no prompt and no deletion sweep. The thumbnail
    ''' maker is always initialised and the timer is always re-enabled. The folder is registered
    ''' first if it is not already covered.
    ''' </summary>
    Public Sub refreshVideoFolder(folder As String)
        LogIt("Refreshing folder", False, False)

        bMakeThumbs = True
        Me.BringToFront()
        Timer1.Enabled = False
        clearSearchFilters(True, False, False, False, False, False)
        colImportErrors.Clear()
        KillVidProcess(False)
        doAddVideoFolderIfItDoesntExist(folder, True, -1)

        bRefreshingMovies = True
        showCursor(CurrentCursor.WAIT)
        With frmMakeVidThumbs
            .init(False)
        End With
        doCreateEZFPThumbPlaceHolderImage()
        prepareMediaContentRefresh(False, True)
        ' The scan's return value is ignored here, unlike the loop in refreshNewMovies.
        getMediaContentByDirectory(folder, 2, False, "", -1, False)

        saveDBConn(True, False, False, True)
        FlushMemory()

        With VideoSearch
            ' The keyword search is set to the folder followed by "*" with only filter 2 checked,
            ' so the grid shows results for that folder.
            .cmboKeyword.Text = folder & "*"
            .chkKeyFilter1.Checked = False
            .chkKeyFilter4.Checked = False
            .chkKeyFilter2.Checked = True
        End With
        performMediaSearch(True)

        If frmMakeVidThumbs.lstThumbQueue.Items.Count > 0 Then
            ' begin the thumbnail generation
            showCursor(CurrentCursor.WAIT)
            Call highlightMovieInListAndPage(MTQ(0).ID, False, MTQ(0).url, False, False)
            With frmMakeVidThumbs
                .totalcnt = .lstThumbQueue.Items.Count
                .updateSingle = False
                .suppressMsg = True
                .onlyIfNeeded = True
                .customThumbnails = False
                .rbMakeThumbsSelection2.Checked = True
                initVideoThumbMaker(Me, 0, 0)
            End With
            showCursor(CurrentCursor.NORMAL)
            frmDidYouKnow.showTips(2, Me, False, False, False, False, Nothing, "")

            doGenerateVideoPage("ALL", 1, "", False, False, "", 0, False)
        End If

        If g_videoGridTotalItems > 0 Then
            doUnselectAllMovies(False)
        End If

        bRefreshingMovies = False

        displayStatus("", False, -1, False)

        bMakeThumbs = False

        Me.Timer1.Enabled = True
        showEZFPMessage(1)
    End Sub
    ''' <summary>
    ''' Sets bRunEZFPAutoRefresh so refreshNewMovies scans every video path, sweeps deleted movies
    ''' and skips the timer and message. Each image category is refreshed when its schedule box is
    ''' checked. The please-wait status is then held for 60000 ms on the calling thread before the
    ''' flag is cleared.
    ''' </summary>
    Private Sub doFullEZFPRefresh()
        bRunEZFPAutoRefresh = True
        If frmSettings.chkVideoFolderRefreshSchedule.Checked Then
            refreshNewMovies(True)
        End If
        If frmSettings.chkImageFolderRefreshSchedule.Checked Then
            For Each kvp In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                refreshNewFolders(kvp.Key, False)
            Next
        End If
        getMediaContentStats(999) 'force total return
        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
        Sleep(60000)
        bRunEZFPAutoRefresh = False
        displayStatus("", False, -1, False)
    End Sub


End Class
