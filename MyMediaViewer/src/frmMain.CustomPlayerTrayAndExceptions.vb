' Lets the user play the selected video or clip in a chosen external or built-in player, and sets
' up the tray icon menu and the handlers for UI-thread and app-domain exceptions. It also queues
' video thumbnail rebuilds, selects a movie row by its path, and rebuilds category or folder
' thumbnails. Playback follows one rule throughout: when the always-make-custom-player-default
' setting is checked, the player is saved as the default and the normal play routine runs.
' Otherwise the player is launched once for this file. Clip and playlist views use the clip
' routines, and the grid view uses the selected row.
Imports MyMediaViewer.module2
Imports MediaInfoNET
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ' END FORM1 FUNCTIONS
    Public Sub PlayVideoCustom_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Any failure is logged rather than shown as a dialog, because it is often just that no
        ' video is selected.
        Try
            Dim playFilename As String = ""
            ' Clip and playlist views take the file from the selected clip object. The grid view
            ' joins fullpath and filename of the first selected row, so only one file is played
            ' even when several rows are selected.
            If bShowingVideoClips Or bShowingPlaylist Then
                If selectedVideoClipKey = -1 Then Exit Sub
                playFilename = g_ezfpVideoObject(selectedVideoClipKey).videoname
            Else
                If videogrid_getSelectedGridRowsCount() > 0 Then
                    playFilename = g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename
                Else
                    Exit Sub
                End If
            End If

            'possible values = SYS:CHOOSE, SYS where # = index position of g_AssociatedFile
            Dim playerexename As String = ""
            ' The sender's Tag picks the action: a "SYS:" prefix for a system-associated player,
            ' "EZFP" for the built-in player, "SETTINGS", "CUSTOMDEFAULT", or otherwise "CUSTOMn"
            ' for a saved custom player.
            If (InStr(sender.tag, "SYS:") > 0) Then
                Dim tag As String = ""

                If sender.tag = "SYS:CHOOSE" Then
                    frmSettings.OpenFileDialog1.DefaultExt = "exe"
                    frmSettings.OpenFileDialog1.FileName = "*.exe"
                    frmSettings.OpenFileDialog1.Title = "Select your custom Video player"
                    If frmSettings.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        playerexename = frmSettings.OpenFileDialog1.FileName

                        ' Picking the program's own executable clears the choice, so it is neither
                        ' registered nor launched as a custom player.
                        If playerexename.Equals(getNativePath(LocalAppDataFolder & "\EazyFlixPix.exe")) Then playerexename = ""

                        ' Rejects an empty path or one that still holds the wildcard from the
                        ' dialog's default file name.
                        If playerexename <> "" And InStr(playerexename, "*") <= 0 Then
                            ' The new player is saved before the default check, so it is stored
                            ' even when it is used only once.
                            frmSettings.doAddNewCustomPlayerToDB(playerexename)
                            If frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked Then
                                frmSettings.doUserSelectCustomMediaPlayer(playerexename)
                                If bShowingVideoClips Or bShowingPlaylist Then
                                    doClipContextMenuPlay()
                                Else
                                    doPlayVideo(False, False, -1, False)
                                End If
                            Else
                                If bShowingVideoClips Or bShowingPlaylist Then
                                    doClipContextMenuPlaySeparate(playerexename, playFilename)
                                Else
                                    ' The file path is wrapped in quotes so a path with spaces
                                    ' reaches the player as one argument.
                                    Process.Start(playerexename, Chr(34) & playFilename & Chr(34))
                                End If
                            End If
                        End If
                    End If
                Else
                    ' The text after "SYS:" is the index into g_AssociatedFile, and the entry is a
                    ' command line template for that player.
                    tag = g_AssociatedFile(Replace(sender.tag, "SYS:", ""))
                    ' Quoted placeholders are replaced first, so the bare replacements below do
                    ' not wrap an already quoted path in a second pair of quotes.
                    tag = Replace(tag, Chr(34) & "%1" & Chr(34), Chr(34) & playFilename & Chr(34))
                    tag = Replace(tag, Chr(34) & "%L" & Chr(34), Chr(34) & playFilename & Chr(34))
                    tag = Replace(tag, "%1", Chr(34) & playFilename & Chr(34))
                    tag = Replace(tag, "%L", Chr(34) & playFilename & Chr(34))

                    ' Takes the executable path out of the quoted command. For "C:\a.exe" "x.mp4",
                    ' the closing .exe" is found at 6, and Mid(tag, 2, 8) gives C:\a.exe without
                    ' the quotes.
                    playerexename = Mid(tag, 2, InStr(tag, ".exe" & Chr(34)) + 2)
                    frmSettings.doAddNewCustomPlayerToDB(playerexename)
                    If frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked Then
                        frmSettings.doUserSelectCustomMediaPlayer(playerexename)
                        If bShowingVideoClips Or bShowingPlaylist Then
                            doClipContextMenuPlay()
                        Else
                            doPlayVideo(False, False, -1, False)
                        End If
                    Else
                        If bShowingVideoClips Or bShowingPlaylist Then
                            doClipContextMenuPlaySeparate(playerexename, playFilename)
                        Else
                            ' Passes everything after the closing quote of the executable as
                            ' arguments. In the same example, Mid from 12 gives the quoted file
                            ' path, with any other switches in the template kept.
                            Process.Start(playerexename, Mid(tag, InStr(tag, ".exe" & Chr(34)) + 6))
                        End If
                    End If
                End If
            ElseIf sender.tag.ToString.StartsWith("EZFP") Then
                ' Selecting this radio button makes the built-in player the active one before the
                ' normal play path runs.
                frmSettings.rbMoviePlayerWMP.Checked = True
                If bShowingVideoClips Or bShowingPlaylist Then
                    doClipContextMenuPlay()
                Else
                    doPlayVideo(False, False, -1, False)
                End If
            ElseIf sender.tag.ToString.Equals("SETTINGS") Then
                displaySettings(98, Me)
            ElseIf sender.tag.ToString.Equals("CUSTOMDEFAULT") Then
                ' Only flips the setting and plays nothing.
                frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked = Not frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked
            Else
                Try
                    ' The number after "CUSTOM" is a position in the dictionary's Keys, not a key,
                    ' so "CUSTOM2" picks the third saved player. A bad or out-of-range number is
                    ' swallowed here and leaves the name empty.
                    playerexename = g_customVideoPlayerSettings(g_customVideoPlayerSettings.Keys(CInt(sender.tag.ToString.Replace("CUSTOM", "")))).exename
                Catch ex As Exception

                End Try
                ' Nothing plays when no player name was found.
                If playerexename.Length > 0 Then doPlayVideoWithCustomPlayer(playerexename, playFilename)
            End If
        Catch ex As Exception
            'could also just be we have no movie shown - so let's not confuse the end user with a msg here.
            ErrorLogIt("Unable to play the video with the selected player:" & vbLf & vbLf _
                        & ex.Message & vbLf & vbLf _
                        & "Stack Trace:" & vbLf _
                        & validateStackTrace(ex.StackTrace), True)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same default-or-launch-once rule as the menu handler. Both arguments are only
    ''' read, even though they are passed ByRef.
    ''' </summary>
    Public Sub doPlayVideoWithCustomPlayer(ByRef exefile As String, ByRef videofilename As String)
        'called by button double-click on media list OR button click on video grid area (custom views)
        If frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked Then
            frmSettings.doUserSelectCustomMediaPlayer(exefile)
            If bShowingVideoClips Or bShowingPlaylist Then
                doClipContextMenuPlay()
            Else
                doPlayVideo(False, False, -1, False)
            End If
        Else
            If bShowingVideoClips Or bShowingPlaylist Then
                doClipContextMenuPlaySeparate(exefile, videofilename)
            Else
                Process.Start(exefile, Chr(34) & videofilename & Chr(34))
            End If
        End If
    End Sub
    ''' <summary>
    ''' True when the picture's ID equals slideshowPicture converted to an Integer. Being Shared
    ''' with one pictures argument, it fits as a predicate for list searches.
    ''' </summary>
    Private Shared Function isPictureID(ByVal pic As pictures) As Boolean
        If pic.ID = CInt(slideshowPicture) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub initTrayIcon()
        ' Runs first so the menu colour strings exist before they are parsed below.
        ensureMenuColors()
        ' The stored colours are hex without a leading "#", so "1E1E1E" becomes "#1E1E1E" before
        ' ColorTranslator parses it.
        Dim fcolor As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        Dim bcolor As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        mnuDisplayForm = New ToolStripMenuItem("Show")
        mnuDisplayForm.Name = "TrayShowMainEZFPForm"
        mnuDisplayForm.ForeColor = fcolor
        mnuDisplayForm.BackColor = bcolor

        mnuCheckUpdates = New ToolStripMenuItem("Check for updates...")
        mnuCheckUpdates.Name = "TrayCheckUpdates"
        mnuCheckUpdates.ForeColor = fcolor
        mnuCheckUpdates.BackColor = bcolor

        mnuSlideShowTray = New ToolStripMenuItem("Slideshows")
        mnuSlideShowTray.Name = "TraySlideshow"
        mnuSlideShowTray.ForeColor = fcolor
        mnuSlideShowTray.BackColor = bcolor

        mnuExit = New ToolStripMenuItem("Exit")
        mnuExit.Name = "TrayExit"
        mnuExit.ForeColor = fcolor
        mnuExit.BackColor = bcolor

        MainMenu = New CustomizableContextMenuStrip
        MainMenu.Name = "TrayMenu"
        MainMenu.ForeColor = fcolor
        MainMenu.BackColor = bcolor

        ' The strip takes its drawing appearance from the form's AppearanceControl1, so the tray
        ' menu is rendered like the form's other menus.
        MainMenu.Appearance = Me.AppearanceControl1
        ' Item order is Show, Slideshows, separator, Check for updates, separator, Exit.
        MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnuDisplayForm, mnuSlideShowTray, New System.Windows.Forms.ToolStripSeparator(),
                                                                               mnuCheckUpdates, New System.Windows.Forms.ToolStripSeparator(),
                                                                               mnuExit})
        ' Neither check marks nor images are used, so both margins are turned off to keep the menu
        ' narrow.
        MainMenu.ShowCheckMargin = False
        MainMenu.ShowImageMargin = False

        Tray = New NotifyIcon
        Tray.Icon = My.Resources.ezfp_tray
        Tray.ContextMenuStrip = MainMenu
        ' The tooltip shows major.minor.build and leaves out the revision part of the assembly
        ' version.
        Tray.Text = "EazyFlixPix v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
        ' The menu contents are adjusted in TrayMenu_Opening each time the menu is about to open.
        AddHandler MainMenu.Opening, AddressOf TrayMenu_Opening

        ' Shown only after the icon, menu and handler are all attached.
        Tray.Visible = True
    End Sub
    ''' <summary>
    ''' Serves both the tray item and the main form's menu item through one call.
    ''' </summary>
    Private Sub mnuCheckUpdates_Click(sender As Object, e As EventArgs) Handles mnuCheckUpdates.Click, CheckForUpdatesToolStripMenuItem.Click
        QwKSCCBioTljpLgpFZiGdZevj(True, True)
    End Sub
    Private Sub mnuDisplayForm_Click(sender As Object, e As EventArgs) Handles mnuDisplayForm.Click
        doTrayShowMeClick()
    End Sub
    ''' <summary>
    ''' Brings the window back from the tray, restores it if minimized, and switches to the
    ''' borderless container. It then sizes the window to 75% of the working area of its current
    ''' screen and centres it.
    ''' </summary>
    Private Sub doTrayShowMeClick()
        Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        doBorderLessContainer(True)

        ' For a 1920x1040 working area at 0,0, the window becomes 1440x780 at left 240, top 130.
        ' Double results are rounded when stored in the Integer properties.
        Me.Width = Screen.FromControl(Me).WorkingArea.Width * 0.75
        Me.Height = Screen.FromControl(Me).WorkingArea.Height * 0.75
        Me.Left = Screen.FromControl(Me).WorkingArea.Left + (Screen.FromControl(Me).WorkingArea.Width - Me.Width) / 2
        Me.Top = Screen.FromControl(Me).WorkingArea.Top + (Screen.FromControl(Me).WorkingArea.Height - Me.Height) / 2

        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Both exit menu items shut down through the same cleanup routine with the same arguments.
    ''' </summary>
    Private Sub mnuExit_Click(sender As System.Object, e As System.EventArgs) Handles mnuExit.Click
        cleanupAndUnload("", False)
    End Sub
    Private Sub EndToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EndToolStripMenuItem.Click
        cleanupAndUnload("", False)
    End Sub
    Public Sub unloadTray()
        ' Hidden before it is disposed so the icon leaves the notification area at once. An icon
        ' that is already hidden is left alone.
        If Tray.Visible = True Then
            Tray.Visible = False
            Tray.Dispose()
        End If
    End Sub

    Private Sub MovieID3SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        displaySettings(5, Me)
    End Sub

    ''' <summary>
    ''' Handles exceptions on the UI thread. The flag is set first so other code can see that one
    ''' occurred. result starts as Cancel, so the program keeps running when the dialog is skipped
    ''' while the folder browser is open.
    ''' </summary>
    Private Shared Sub Form1_UIThreadException(ByVal sender As Object, ByVal t As ThreadExceptionEventArgs)
        Dim result As DialogResult = DialogResult.Cancel
        Try
            UI_THREAD_EXCEPTION = True
            If SHOWING_FOLDER_BROWSER = False Then result = ShowThreadExceptionDialog("EazyFlixPix Error", t.Exception)
        Catch
            ' Used only when showing the normal dialog failed. Abort ends the process at once with
            ' End. Any other choice still reaches the Finally block, which asks the application to
            ' exit.
            Try
                If MessageBox.Show("Fatal EazyFlixPix Error" & Environment.NewLine _
                                   & Environment.NewLine _
                                   & "Make sure you are running the program with Administrator rights. Right-click EazyFlixPix.exe and choose 'run as administrator'." _
                                   & Environment.NewLine _
                                   & Environment.NewLine _
                                   & "Check the LanbeTia forums (https://www.lanbetia.example/forums/) for additional help resolving this issue.", "Fatal EazyFlixPix Error",
                                   MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error) = DialogResult.Abort Then End
            Finally
                Application.Exit()
            End Try
        End Try
        ' Exits the program when the user clicks Abort. 
        If result = DialogResult.Abort Then
            Application.Exit()
        End If
    End Sub
    Private Shared Sub CurrentDomain_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            ' If the thrown object is not an Exception, this cast throws and the panic path below
            ' runs instead.
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            ErrorLogIt("An application error occurred. Please contact the adminstrator with the following information:" & vbLf & vbLf _
                        & ex.Message & vbLf & vbLf _
                        & "Stack Trace:" & vbLf _
                        & validateStackTrace(ex.StackTrace), True)
        Catch panicException As Exception
            ' We are in deep kimchee, so just terminate the app.
            Try
                MessageBox.Show("Fatal Non-UI Error", "Fatal Non-UI Error. " &
                    "Could not write the error to the event log. Reason: " & panicException.Message,
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                '// Can not use Environment.Exit() as it prevents modal windows from being closed
            Finally
                Application.Exit()
            End Try

        End Try
    End Sub
    ''' <summary>
    ''' Builds one user message and writes it to the error log followed by the stack trace. It then
    ''' shows the same message in an OK-only box and returns the button pressed.
    ''' </summary>
    Private Shared Function ShowThreadExceptionDialog(ByVal title As String, ByVal e As Exception) As DialogResult
        Dim errorMsg As String = "An application error occurred." & vbLf & vbLf _
                & "Detailed error info has been written to 'errorlog.txt' " & vbLf & vbLf _
                & "with the following information:" & vbLf & vbLf _
                & e.Message + vbLf + vbLf
        ErrorLogIt(errorMsg _
                        & e.Message & vbLf & vbLf _
                        & "Stack Trace:" & vbLf _
                        & validateStackTrace(e.StackTrace), True)
        Return MessageBox.Show(errorMsg, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
    Private Sub cbVideoSearch_Click(sender As Object, e As EventArgs)
        showSearchOptions(2, False)
    End Sub
    Private Sub cbRefreshMovies_Click(sender As Object, e As EventArgs)
        refreshNewMovies(False, Nothing, "", False)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a radio button becomes checked and when it is cleared, so the
    ''' handler also runs for the option being left.
    ''' </summary>
    Private Sub optVidOptions1_CheckedChanged(sender As Object, e As EventArgs) Handles optVidOptions1.CheckedChanged
        handleVidOptionSelect(optVidOptions1, False)
    End Sub
    Private Sub optVidOptions2_CheckedChanged(sender As Object, e As EventArgs) Handles optVidOptions2.CheckedChanged
        handleVidOptionSelect(optVidOptions2, False)
    End Sub
    Private Sub optVidOptions3_CheckedChanged(sender As Object, e As EventArgs) Handles optVidOptions3.CheckedChanged
        handleVidOptionSelect(optVidOptions3, False)
    End Sub

    'media functions
    Private Sub remakeVideoThumbnailsFromList(Optional ByVal rows As Integer = 0, Optional ByVal cols As Integer = 0)
        ' Queues thumbnail generation for the selected videos, or for every grid video when none
        ' are selected. Only files that exist on disk and have no custom thumbnail are queued.
        ' Files with a custom thumbnail are counted as skipped. rows and cols, with 0 as the
        ' default, go straight to initVideoThumbMaker.
        Dim intMID As Integer
        Dim z As Integer
        Dim curMovieFilename As String
        Dim skippedItems As Boolean = False

        If videogrid_getSelectedGridRowsCount() > 0 Then
            ' A single selected video is queued without asking. Only a multi-selection needs
            ' confirmation.
            If videogrid_getSelectedGridRowsCount() > 1 Then
                If frmEZFPMessageBox.showEZFPMsgBox("Make thumbnails for all " & videogrid_getSelectedGridRowsCount() & " selected videos?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            showCursor(1)

            displayStatus("Initializing Video Thumbnail Generator...", False, -1, False)

            frmMakeVidThumbs.init(False)

            ' Walks the selection by position through its Keys, so the order follows the
            ' dictionary's key order.
            For z = 0 To g_videoSelectedParams.Count - 1
                With g_videoSelectedParams(g_videoSelectedParams.Keys(z))
                    curMovieFilename = .fullpath & .filename

                    If doesMovieExist(curMovieFilename, False) Then
                        intMID = .ID
                        If Not doesVideoHaveCustomThumbnail(.fullpath & .filename, intMID, True, "", "", False) Then
                            frmMakeVidThumbs.addToQueue(intMID, .fullpath & .filename)
                        Else
                            skippedItems = True
                        End If
                    End If
                End With
            Next

            displayStatus("", False, -1, False)
            'check to see if skipped items - if nothing in queue AND some videos were skipped - ask them if we should ignore the custom video thumbnail setting. 
            If frmMakeVidThumbs.lstThumbQueue.Items.Count = 0 And skippedItems Then
                If frmEZFPMessageBox.showEZFPMsgBox("<b>Videos with a custom thumbnail were skipped</b>" & vbNewLine & vbNewLine & "Would you like turn this setting OFF so you can remake thumbnails even if a custom thumbnail is assigned?", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    frmSettings.chkDontMakeThumbnailsForCustom.Checked = False
                End If
            End If
            ' These flags are set after queuing and before initVideoThumbMaker starts the run,
            ' which processes the whole queue without per-item messages.
            frmMakeVidThumbs.totalcnt = videogrid_getSelectedGridRowsCount()
            frmMakeVidThumbs.updateSingle = False
            frmMakeVidThumbs.suppressMsg = True
            frmMakeVidThumbs.onlyIfNeeded = False
            frmMakeVidThumbs.customThumbnails = False
            initVideoThumbMaker(Me, rows, cols)
            showCursor(0)
        Else
            If frmEZFPMessageBox.showEZFPMsgBox("Make thumbnails for all " & g_videoGridTotalItems & " video(s)?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                showCursor(1)
                displayStatus("Initializing Video Thumbnail Generator...", False, -1, False)
                frmMakeVidThumbs.init(False)

                ' Reads the path and id straight from the grid rows by index, so every loaded grid
                ' item is checked, not only those on screen.
                For z = 0 To g_videoGridTotalItems - 1
                    curMovieFilename = videogrid_getRowDataByIndex(z, "fullpath") & videogrid_getRowDataByIndex(z, "filename")

                    If doesMovieExist(curMovieFilename, False) Then
                        intMID = videogrid_getRowDataByIndex(z, "id")
                        If Not doesVideoHaveCustomThumbnail(curMovieFilename, intMID, True, "", "", False) Then
                            frmMakeVidThumbs.addToQueue(intMID, curMovieFilename)
                        Else
                            skippedItems = True
                        End If
                    End If
                Next
                ' In the whole-grid path the user is only told why nothing was made, and the
                ' setting is not offered for change.
                If frmMakeVidThumbs.lstThumbQueue.Items.Count = 0 And skippedItems Then
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to make thumbnails. Skip videos with a custom thumbnail assigned is turned ON in the settings.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly,
                                                 "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If

                displayStatus("", False, -1, False)
                frmMakeVidThumbs.totalcnt = g_videoGridTotalItems
                frmMakeVidThumbs.updateSingle = False
                frmMakeVidThumbs.suppressMsg = True
                frmMakeVidThumbs.onlyIfNeeded = False
                frmMakeVidThumbs.customThumbnails = False
                initVideoThumbMaker(Me, rows, cols)
                ' The video page is rebuilt and the previous scroll position restored so the new
                ' thumbnails appear.
                doGenerateVideoPage("", 0, "", False, False, "", 0, False)
                moveToLastMoviePosition()
                showCursor(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes sfile the selected grid row unless it is already part of the current selection, in
    ''' which case a multi-selection is kept. Clip and playlist views are left alone.
    ''' </summary>
    Public Sub selectMovieInList(ByVal sfile As String)
        If bShowingVideoClips Or bShowingPlaylist Then Exit Sub

        Dim alreadySelected As Boolean = False
        For Each r In g_videoSelectedParams
            ' Selection entries are matched on fullpath joined directly to filename, the same form
            ' used as keys in g_videoGridRowsByName.
            If sfile = r.Value.fullpath & r.Value.filename Then
                alreadySelected = True
                Exit For
            End If
        Next
        If alreadySelected = False Then
            ' The selection is cleared before the lookup, so a path missing from the grid ends
            ' with nothing selected.
            doUnselectAllMovies(False)
            If g_videoGridRowsByName.ContainsKey(sfile) Then
                videogrid_doSelectRowByIndex(g_videoGridRowsByName(sfile), True, False)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the thumbnail for a category when tcategory is given, or else for a folder, from
    ''' the image in gPicture. Old .jpg and .gif thumbnails are deleted from disk and from the image
    ''' cache first, so no stale thumbnail of either format is left once the new one is written.
    ''' </summary>
    Public Sub remakePicThumbnail(tcategory As String, tfolder As String)
        Dim catID As Integer

        If tcategory <> "" Then
            'THUMB UPDATE SYSTEM
            catID = getCategoryIdByName(tcategory, mediaType)
            ' With ezfpDBID 3 and category ID 12, the pattern is category_thumb_3_12_*.jpg, which
            ' removes every size variant of that category's thumbnail.
            KillFiles(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & catID & "_*.jpg", False)
            KillFiles(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & catID & "_*.gif", False)
            deleteImageCacheByFileName("category_thumb_" & ezfpDBID & "_" & catID & "_*.jpg")
            deleteImageCacheByFileName("category_thumb_" & ezfpDBID & "_" & catID & "_*.gif")

            ' Animated GIFs get their own thumbnail routine so the animation is kept. Other images
            ' are resized to one JPEG ending in _ezc.jpg.
            If isImageAnimatedGif(gPicture) Then
                createImageCategoryFolderAnimatedGifThumbnail(gPicture, "category_thumb_" & ezfpDBID & "_" & catID)
            Else
                ' The length check is applied to the base name before the _ezc.jpg suffix is
                ' added.
                ResizeImage(gPicture, ensureFileNameLength(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & catID) & "_ezc.jpg", 0, False, 0, 0, 0, True, 0, 0, False, Nothing, 0, 0, True, False, True, False, 360, True, False)
            End If
        Else
            Dim ftext As String = ""
            ' The folder path has characters stripped so it can be used inside a file name. The
            ' same stripped form must be used here and when the thumbnail is looked up.
            Dim strippedFolder As String = stripCharacters(tfolder)
            ' Movies and pictures use different folder prefixes. For any other media type the
            ' prefix stays empty, and the pattern starts directly with the folder name.
            Select Case mediaType
                Case mediaTypes.movies
                    ftext = "folder_vthumb_"
                Case mediaTypes.pictures
                    ftext = "folder_thumb_"
            End Select
            KillFiles(ezfpImageThumbFolder & ftext & strippedFolder & "_*.jpg", False)
            KillFiles(ezfpImageThumbFolder & ftext & strippedFolder & "_*.gif", False)
            deleteImageCacheByFileName(ftext & strippedFolder & "_*.jpg")
            deleteImageCacheByFileName(ftext & strippedFolder & "_*.gif")

            If isImageAnimatedGif(gPicture) Then
                createImageCategoryFolderAnimatedGifThumbnail(gPicture, ftext & strippedFolder)
            Else
                ResizeImage(gPicture, ensureFileNameLength(ezfpImageThumbFolder & ftext & strippedFolder) & "_ezc.jpg", 0, False, 0, 0, 0, True, 0, 0, False, Nothing, 0, 0, True, False, True, False, 360, True, False)
            End If
        End If
    End Sub

End Class
