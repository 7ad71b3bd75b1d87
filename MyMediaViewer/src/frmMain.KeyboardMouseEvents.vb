' Polls the current keyboard and mouse state and turns it into actions across the application's
' forms, choosing what to do from the window handle held in ezfpFocusedWindow and from which forms
' are visible. A single routine works in stages. It reads Ctrl, Shift and Alt once, then handles
' the close-window hotkey, then the embedded player's configurable hotkeys, then Back/Forward
' navigation for the main window and the browser panes, and last the fixed arrow and letter
' shortcuts for the video and image views. Most stages end the pass with Return or Exit Sub once
' they act, so later stages only see keys that earlier ones left alone. State is shared through
' fields and default form instances, such as g_bypassKeyboardShortcuts, mediaType, the selection
' dictionaries and the settings form's hotkey boxes, which this routine reads and in a few cases
' changes.
Imports ExifLib
Imports AxWMPLib
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlServerCe
Imports ZenraZo.CounterApp
Imports MyMediaViewer.Win32API
Imports System.Runtime.InteropServices
Imports MadMilkman.Ini
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Collections.Concurrent
Imports Newtonsoft.Json
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem


Partial Public Class frmMain
    Inherits EZFPExtendedForm
#Region "Timers"
    ''' <summary>
    ''' Reads key state at the moment it runs, through isKeyPressed and GetAsyncKeyState, rather
    ''' than through event arguments. It therefore acts on whatever is held down now, and a key held
    ''' across several calls can trigger its action on each of those calls. The order of the checks
    ''' below sets priority, because the first matching branch wins.
    ''' </summary>
    Private Sub handleKeyboardMouseEvents()
        ' Any exception raised anywhere below, for example from Enum.Parse on a hotkey string or
        ' from a call into another form, is caught and discarded by the empty Catch, so the
        ' current pass simply ends.
        Try
            Dim bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed As Boolean
            ' Left and right modifier keys count the same. The three flags are computed once and
            ' passed to every hotkey check, so all checks in one pass see the same modifier state.
            bCtrlKeyPressed = isKeyPressed(System.Windows.Input.Key.LeftCtrl) Or isKeyPressed(System.Windows.Input.Key.RightCtrl)
            bShiftKeyPressed = isKeyPressed(System.Windows.Input.Key.LeftShift) Or isKeyPressed(System.Windows.Input.Key.RightShift)
            bAltKeyPressed = isKeyPressed(System.Windows.Input.Key.LeftAlt) Or isKeyPressed(System.Windows.Input.Key.RightAlt)

            ' Reused for every hotkey string tested in this pass: first the close-window hotkey,
            ' then each custom video player hotkey.
            Dim hotKeyCheck As String
            ' Set later from the player's mouse-over state. When True, the main window's
            ' Back/Forward handling and the browser panes' Back/Forward handling are skipped.
            Dim bSustainKeypress As Boolean = False
            Dim bEZFPWindowFocused As Boolean = False
            ' Turns a hotkey string such as "W" into a WinForms Keys value, whose name is then
            ' parsed into a WPF Key for isKeyPressed.
            Dim kc As New KeysConverter

            'Check if EZFP window is focused
            Select Case ezfpFocusedWindow
                ' Only these eleven forms count as application windows for the Back/Forward stage
                ' below. Reading Handle on a WinForms control creates its window handle if it does
                ' not exist yet, so each of these default form instances gets a handle when it is
                ' compared here.
                Case frmSettings.Handle, _
                    frmInternetContentBrowser.Handle, _
                    frmEmbeddedWMP.Handle, _
                    frmEZFPPlayerOverlay.Handle, _
                    Me.Handle, _
                    frmMaxPic.Handle, _
                    frmMediaInfo.Handle, _
                    VideoSearch.Handle, _
                    frmUpdateInfo.Handle, _
                    frmEditCast.Handle, _
                    frmVideoTools.Handle
                    ' Nothing else sets this flag. If any other window has focus, including the
                    ' clip creator or the registration form, the Back/Forward stage and its
                    ' swallowMouseButtonEvents call are skipped.
                    bEZFPWindowFocused = True
            End Select

            'Handle global KeyboardShortcuts
            If Not g_bypassKeyboardShortcuts Then
                'handle close windows hot key combination
                If Not frmSettings.txtCloseWindowsHotKey.Text = "" And frmSettings.txtCloseWindowsHotKey.HasHotKey Then
                    ' The hotkey is used only when the settings text box is non-empty and reports
                    ' HasHotKey. Both tests use And, which does not short-circuit, so both are
                    ' always evaluated.
                    hotKeyCheck = frmSettings.txtCloseWindowsHotKey.Text
                    ' isValidHotKey gets the hotkey text together with the current modifier flags.
                    ' Only when it returns True is the main key parsed and tested.
                    If isValidHotKey(hotKeyCheck, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed) Then
                        'get key from hotkey string
                        Dim hkey As System.Windows.Input.Key = [Enum].Parse(GetType(System.Windows.Input.Key), kc.ConvertFromString(hotKeyCheck).ToString, True)
                        ' The modifier test above and this test must both pass before any window
                        ' is closed.
                        If isKeyPressed(hkey) Then
                            ' The close hotkey acts on the focused window only, and only while
                            ' that form is visible. If the focused window is hidden or not listed,
                            ' nothing is closed and the pass continues to the later stages.
                            Select Case ezfpFocusedWindow
                                ' The player and its overlay share this case. A maximized player
                                ' is only restored from full screen and the pass goes on. A
                                ' normal-sized player is closed and the pass ends, so one press
                                ' first leaves full screen and a second press closes.
                                Case frmEmbeddedWMP.Handle, frmEZFPPlayerOverlay.Handle
                                    If frmEmbeddedWMP.Visible Then
                                        If frmEmbeddedWMP.isEZFPPlayerMaximized Then
                                            frmEmbeddedWMP.toggleFullScreen(False)
                                        Else
                                            frmEmbeddedWMP.Close()
                                            Return
                                        End If
                                    End If
                                ' Every case from here down closes its form and returns at once,
                                ' so no other shortcut runs in the same pass as a close.
                                Case frmClipCreator.Handle
                                    If frmClipCreator.Visible Then
                                        frmClipCreator.Close()
                                        Return
                                    End If
                                Case frmVideoTools.Handle
                                    If frmVideoTools.Visible Then
                                        frmVideoTools.Close()
                                        Return
                                    End If
                                Case frmRegistration.Handle
                                    If frmRegistration.Visible Then
                                        frmRegistration.Close()
                                        Return
                                    End If
                                Case frmUpdateInfo.Handle
                                    If frmUpdateInfo.Visible Then
                                        frmUpdateInfo.Close()
                                        Return
                                    End If
                                Case frmDatabase.Handle
                                    If frmDatabase.Visible Then
                                        frmDatabase.Close()
                                        Return
                                    End If
                                ' Closing the settings form here relies on the same form instance
                                ' whose hotkey boxes are read throughout this routine.
                                Case frmSettings.Handle
                                    If frmSettings.Visible Then
                                        frmSettings.Close()
                                        Return
                                    End If
                                Case frmMediaInfo.Handle
                                    If frmMediaInfo.Visible Then
                                        frmMediaInfo.Close()
                                        Return
                                    End If
                                Case VideoSearch.Handle
                                    If VideoSearch.Visible Then
                                        VideoSearch.Close()
                                        Return
                                    End If
                                Case frmParseFilenameToTags.Handle
                                    If frmParseFilenameToTags.Visible Then
                                        frmParseFilenameToTags.Close()
                                        Return
                                    End If
                                Case frmDidYouKnow.Handle
                                    If frmDidYouKnow.Visible Then
                                        frmDidYouKnow.Close()
                                        Return
                                    End If
                                Case frmAbout.Handle
                                    If frmAbout.Visible Then
                                        frmAbout.Close()
                                        Return
                                    End If
                                Case frmEditCast.Handle
                                    If frmEditCast.Visible Then
                                        frmEditCast.Close()
                                        Return
                                    End If
                                Case frmCustomThumbnail.Handle
                                    If frmCustomThumbnail.Visible Then
                                        frmCustomThumbnail.Close()
                                        Return
                                    End If
                                ' The internet content browser is the last window the close hotkey
                                ' handles. Windows not listed here, such as the clip creator's
                                ' sibling dialogs, are never closed by it.
                                Case frmInternetContentBrowser.Handle
                                    If frmInternetContentBrowser.Visible Then
                                        frmInternetContentBrowser.Close()
                                        Return
                                    End If
                            End Select
                        End If
                    End If
                End If

                'Handle all EZFP mouseKeyEvents
                If frmEmbeddedWMP.Visible Then
                    ' Player hotkeys are suppressed while the settings form, the message box or
                    ' the edit-cast form is visible, even if the player has focus.
                    If Not (frmSettings.Visible Or frmEZFPMessageBox.Visible Or frmEditCast.Visible) Then
                        ' Select Case True runs only the first case whose condition is True, so a
                        ' pending pause takes priority over all player key handling for that pass.
                        Select Case True
                            ' This is a one-shot flag. It is cleared here and mouse button events
                            ' are swallowed, so exactly one pass skips the player's key handling
                            ' each time the flag is set.
                            Case frmEmbeddedWMP.pauseMouseKeyEvents = True
                                frmEmbeddedWMP.pauseMouseKeyEvents = False
                                frmEmbeddedWMP.swallowMouseButtonEvents()
                            ' In VB, And binds tighter than Or. The condition reads: player
                            ' focused, or overlay focused, or (video mode and the main window
                            ' focused and the player docked). A docked player therefore receives
                            ' hotkeys while the main window has focus.
                            Case ezfpFocusedWindow = frmEmbeddedWMP.Handle Or _
                                    ezfpFocusedWindow = frmEZFPPlayerOverlay.Handle Or _
                                    mediaType = eMediaTypes.eVideo And _
                                    ezfpFocusedWindow = Me.Handle And _
                                    frmEmbeddedWMP.myezfpMediaDockState = frmEmbeddedWMP.ezfpMediaDockState.docked

                                ' This call runs on every pass where the player or overlay is the
                                ' target. Its result is stored in bSustainKeypress, which the
                                ' Back/Forward stage later overwrites whenever the player is
                                ' visible.
                                bSustainKeypress = frmEmbeddedWMP.handleMouseButtonEvent
                                ' Escape and Delete are fixed keys, tested before the configurable
                                ' hotkeys. Escape only restores from full screen and never closes
                                ' the player. Delete deletes the video named by the global movie
                                ' name and ID.
                                If isKeyPressed(System.Windows.Input.Key.Escape) Then
                                    If frmEmbeddedWMP.isEZFPPlayerMaximized Then frmEmbeddedWMP.toggleFullScreen(False)

                                ElseIf isKeyPressed(System.Windows.Input.Key.Delete) Then
                                    deleteVideo(EZFPGlobalMovieName, EZFPGlobalMovieID)

                                Else
                                    ' Seek hotkeys apply only while the player is playing or
                                    ' paused. In any other play state these four bindings are
                                    ' ignored, while the hotkeys below still apply.
                                    If frmEmbeddedWMP.getPlayState = WMPLib.WMPPlayState.wmppsPlaying Or _
                                        frmEmbeddedWMP.getPlayState = WMPLib.WMPPlayState.wmppsPaused Then
                                        With frmSettings
                                            ' Each doEZFPHotKeyCheck returning True ends the pass.
                                            ' This makes at most one seek or player action happen
                                            ' per pass, and the earlier entry wins when two
                                            ' bindings share a key combination.
                                            If doEZFPHotKeyCheck(.hkBackwardSmall, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBackwardSmall) Then Return
                                            If doEZFPHotKeyCheck(.hkForwardSmall, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eForewardSmall) Then Return
                                            If doEZFPHotKeyCheck(.hkBackwardLarge, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBackwardLarge) Then Return
                                            If doEZFPHotKeyCheck(.hkForwardLarge, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eForwardLarge) Then Return
                                        End With
                                    End If
                                    ' These bindings are checked whatever the play state, in a
                                    ' fixed priority order, from previous/next and play/pause down
                                    ' to slow-motion.
                                    With frmSettings
                                        If doEZFPHotKeyCheck(.hkPrevious, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.ePrevious) Then Return
                                        If doEZFPHotKeyCheck(.hkNext, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eNext) Then Return
                                        If doEZFPHotKeyCheck(.hkPlayPause, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.ePlayPause) Then Return
                                        If doEZFPHotKeyCheck(.hkFullScreenHotKey, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eFullScreen) Then Return
                                        If doEZFPHotKeyCheck(.hkSaveScreenshotHotKey, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eSaveScreenShot) Then Return
                                        If doEZFPHotKeyCheck(.hkFrameBackward, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eFrameBackwardShortcut) Then Return
                                        If doEZFPHotKeyCheck(.hkFrameForward, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eFrameForwardShortcut) Then Return
                                        If doEZFPHotKeyCheck(.hkSwitchMouseWheel, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eSwitchMouseWheelMode) Then Return
                                        If doEZFPHotKeyCheck(.hkClipStart, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eClipStart) Then Return
                                        If doEZFPHotKeyCheck(.hkClipEnd, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eClipEnd) Then Return
                                        If doEZFPHotKeyCheck(.hkClipCreate, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eClipCreate) Then Return
                                        If doEZFPHotKeyCheck(.hkBookmarkCreate, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBookmarkCreate) Then Return
                                        If doEZFPHotKeyCheck(.hkBookmarkToggle, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBookmarkToggle) Then Return
                                        If doEZFPHotKeyCheck(.hkBookmarkPrevious, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBookmarkPrevious) Then Return
                                        If doEZFPHotKeyCheck(.hkBookmarkNext, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eBookmarkNext) Then Return
                                        ' The slow-motion toggle is checked last, so a key
                                        ' combination it shares with any earlier binding never
                                        ' reaches it.
                                        If doEZFPHotKeyCheck(.hkToggleSlowMoHotKey, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed, eMediaHotKeys.eToggleSlowMo) Then Return
                                    End With
                                End If

                        End Select
                    End If
                End If

                'handle mouse & keyboard events
                If bEZFPWindowFocused Then
                    ' Only player mouse-over sets bSustainKeypress here. Both False arguments are
                    ' passed as they stand. When the player is hidden, the flag keeps its earlier
                    ' value.
                    If frmEmbeddedWMP.Visible Then 'If WMP player window is visible - check for mouseover status
                        bSustainKeypress = frmEmbeddedWMP.isMouseOverVideo(False, False)
                    End If

                    ' While the mouse is over the video, Back/Forward navigation is not handled,
                    ' so the player can use those inputs instead.
                    If Not bSustainKeypress Then
                        Select Case ezfpFocusedWindow
                            Case Me.Handle
                                'Handle all global KeyboardShortcuts -> global back Next nav
                                If Win32.GetAsyncKeyState(Keys.BrowserBack) Then
                                    ' The toolbar button's Enabled state serves as the guard for
                                    ' whether history exists in that direction. Exit Select leaves
                                    ' the window selection without navigating.
                                    If Not Me.tbNavBack.Enabled Then Exit Select
                                    Select Case mediaType
                                        Case eMediaTypes.eVideo
                                            ' The direction argument is -1 for back and 1 for
                                            ' forward. Back in video mode goes through
                                            ' doNavigateVideoHistoryWrapper, while forward calls
                                            ' doNavigateVideoHistory directly.
                                            doNavigateVideoHistoryWrapper(-1, -1)
                                        Case eMediaTypes.eImages
                                            doNavigateImageHistory(-1, -1)
                                    End Select
                                ElseIf Win32.GetAsyncKeyState(Keys.BrowserForward) Then
                                    If Not Me.tbNavForward.Enabled Then Exit Select
                                    Select Case mediaType
                                        Case eMediaTypes.eVideo
                                            doNavigateVideoHistory(1, -1)
                                        Case eMediaTypes.eImages
                                            doNavigateImageHistory(1, -1)
                                    End Select
                                End If

                            Case frmMediaInfo.Handle
                                ' Each browser-hosting form passes its own focus document and
                                ' browser control, so Back/Forward acts on whichever pane owns the
                                ' focused window.
                                doHandleWebMouseBackForward(frmMediaInfo.htmldocTMDB_Focus, frmMediaInfo.wbTMDb)

                            Case frmEditCast.Handle
                                doHandleWebMouseBackForward(frmEditCast.htmldocTMDB_Focus, frmEditCast.wbTagWebDetails)

                            Case frmUpdateInfo.Handle
                                doHandleWebMouseBackForward(frmUpdateInfo.htmldoc_Focus, frmUpdateInfo.WebBrowser1)

                        End Select
                    End If
                    ' Called on every pass where an application window has focus, whether or not
                    ' the player is visible or navigation ran.
                    frmEmbeddedWMP.swallowMouseButtonEvents()
                End If
            End If

            'handle all other standard nonfunctional Mouse & Keyboard BUTTON shortcuts
            If frmSettings.chkEnableKeyboardShortcuts.Checked Then
                If Not g_bypassKeyboardShortcuts Then
                    Select Case ezfpFocusedWindow
                        ' These three windows receive none of the shortcuts below.
                        Case frmSettings.Handle, frmInternetContentBrowser.Handle, frmEditCast.Handle
                            'do nothing
                        Case frmEmbeddedWMP.Handle, frmEZFPPlayerOverlay.Handle, Me.Handle, _
                             frmMaxPic.Handle, frmMediaInfo.Handle, VideoSearch.Handle, hWndVidPlayer
                            ' During a slideshow only Escape, Left and Right on the maximized
                            ' picture are handled. The Exit Sub then suppresses every other
                            ' shortcut, even when the maximized picture is not visible.
                            If bSlideShowOn Then
                                If frmMaxPic.Visible Then
                                    If isKeyPressed(System.Windows.Input.Key.Escape) Then
                                        frmMaxPic.unloadme()
                                    ElseIf isKeyPressed(System.Windows.Input.Key.Left) Then
                                        frmMaxPic.doMaxNav(-1, -1)
                                    ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                        frmMaxPic.doMaxNav(1, -1)
                                    End If
                                End If
                                Exit Sub
                            End If

                            'handle common media player and media info window keyboard shortcuts
                            If isKeyPressed(System.Windows.Input.Key.F3) Then
                                doMainProgramSettingsOptions(mysettingsPages.ePlaylistViewerSettingsPage)
                                Exit Sub
                            End If

                            Select Case mediaType
                                Case eMediaTypes.eVideo
                                    ' Each configured custom player is tested in the dictionary's
                                    ' enumeration order. The first whose hotkey matches launches,
                                    ' and the routine then exits, so duplicate hotkeys resolve to
                                    ' the earlier entry.
                                    For Each eachhotkey In g_customVideoPlayerSettings
                                        hotKeyCheck = eachhotkey.Value.hotkey
                                        If isValidHotKey(hotKeyCheck, bCtrlKeyPressed, bShiftKeyPressed, bAltKeyPressed) Then
                                            'get key from hotkey string
                                            Dim hkey As System.Windows.Input.Key = [Enum].Parse(GetType(System.Windows.Input.Key), kc.ConvertFromString(hotKeyCheck).ToString, True)
                                            If isKeyPressed(hkey) Then
                                                ' processname is the executable of the custom
                                                ' player, and moviepath is the file it should open.
                                                Dim processname As String = eachhotkey.Value.exename
                                                Dim moviepath As String = ""
                                                ' In clip or playlist mode the path comes from the
                                                ' selected clip key, where -1 means nothing is
                                                ' selected. Otherwise it comes from the first
                                                ' selected grid row, and an empty selection ends the
                                                ' pass.
                                                If bShowingVideoClips Or bShowingPlaylist Then
                                                    If selectedVideoClipKey = -1 Then Exit Sub
                                                    moviepath = g_ezfpVideoObject(selectedVideoClipKey).videoname
                                                Else
                                                    If videogrid_getSelectedGridRowsCount() <= 0 Then Exit Sub
                                                    ' Values(0) is the first entry of the selection
                                                    ' dictionary. Directory and file name are joined
                                                    ' with no separator added.
                                                    moviepath = g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename
                                                End If
                                                ' With the "always default" option on, the player is
                                                ' first made the selected custom player and then the
                                                ' normal play path runs. moviepath is not used in
                                                ' that case.
                                                If frmSettings.chkAlwaysMakeCustomPlayerDefault.Checked Then
                                                    frmSettings.doUserSelectCustomMediaPlayer(processname)
                                                    If bShowingVideoClips Or bShowingPlaylist Then
                                                        doClipContextMenuPlay()
                                                    Else
                                                        doPlayVideo(False, False, -1, False)
                                                    End If
                                                Else
                                                    If bShowingVideoClips Or bShowingPlaylist Then
                                                        doClipContextMenuPlaySeparate(processname, moviepath)
                                                    Else
                                                        ' The path is wrapped in Chr(34) double quotes, so a
                                                        ' path containing spaces reaches the process as a
                                                        ' single argument.
                                                        Process.Start(processname, Chr(34) & moviepath & Chr(34))
                                                    End If
                                                End If
                                                Exit Sub
                                            End If
                                        End If
                                    Next
                                    ' From here on the branches are exclusive and tested in order:
                                    ' the external player window, then the maximized picture, the
                                    ' video search, the media info window, the player, and last
                                    ' the main window.
                                    If hWndVidPlayer = ezfpFocusedWindow Then
                                        Exit Sub
                                    ElseIf frmMaxPic.Visible Then
                                        If isKeyPressed(System.Windows.Input.Key.Escape) Then
                                            frmMaxPic.unloadme()
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Left) Then
                                            ' With the maximized picture shown in video mode, Left
                                            ' and Right step through movie info, not through
                                            ' pictures. Ctrl+C is tested after the arrows.
                                            frmMediaInfo.navMovieInfo(-1)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                            frmMediaInfo.navMovieInfo(1)
                                        ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.C) Then
                                            frmMaxPic.doCopyImage()
                                        End If
                                    ElseIf VideoSearch.Visible Then
                                        ' While the video search form is visible, no video
                                        ' shortcut below applies.
                                        Exit Sub
                                    ElseIf frmMediaInfo.Visible Then
                                        If isKeyPressed(System.Windows.Input.Key.Left) Then
                                            frmMediaInfo.navMovieInfo(-1)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                            frmMediaInfo.navMovieInfo(1)
                                        End If
                                        ' Return here and at the player branch ends the pass
                                        ' whether or not a key matched.
                                        Return
                                    ElseIf ezfpFocusedWindow = frmEmbeddedWMP.Handle Or ezfpFocusedWindow = frmEZFPPlayerOverlay.Handle Then
                                        ' Only T is handled for the player and overlay. Its tag
                                        ' dialog gets eVideoAll_Categories, while the main
                                        ' window's T passes -1.
                                        If isKeyPressed(System.Windows.Input.Key.T) Then
                                            AddNewTagToMediaWrapper(eCategoryTypes.eVideoAll_Categories)
                                        End If
                                        Return
                                    Else
                                        ' This second bypass flag blocks the main window's
                                        ' shortcuts only. The player and overlay branch above
                                        ' ignores it.
                                        If g_bypassKeyboardShortcutsAllowPlayer Then Exit Sub
                                        ' This is one ElseIf chain, so order decides conflicts.
                                        ' Shift+R reaches the option buttons before plain R opens
                                        ' the popup, and Ctrl+Shift+V is tested before the plain
                                        ' Ctrl+V in the final Else. Shift+T, however, still adds a
                                        ' tag because T is tested first.
                                        If isKeyPressed(System.Windows.Input.Key.T) Then
                                            AddNewTagToMediaWrapper(-1)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Left) Then
                                            If isViewingVideos() Then
                                                Select Case videoPageView
                                                    Case eMediaPlayerPageViews.eFoldersView, eMediaPlayerPageViews.eHomeView
                                                        ' Left moves the active item to the one before the
                                                        ' first selected row. The bounds test stops at the
                                                        ' ends. For example, idx 0 becomes -1, which fails
                                                        ' idx >= 0, so nothing happens.
                                                        Dim idx As Integer = g_videoSelectedParams.Values(0).idx
                                                        idx -= 1
                                                        If idx >= 0 And idx <= g_videoGridTotalItems - 1 Then
                                                            Dim id = videogrid_getRowDataByIndex(idx, "id")
                                                            ' The row's id, path and file name are read by grid
                                                            ' index and passed to highlightMovieInListAndPage.
                                                            highlightMovieInListAndPage(id, False, videogrid_getRowDataByIndex(idx, "fullpath") & videogrid_getRowDataByIndex(idx, "filename"), False, False)
                                                            ' The page's script variables are updated to match.
                                                            ' For id 42 at index 5 the script is "activemovie_id
                                                            ' = 42; activemovie_position = 5;", keeping the
                                                            ' browser's notion of the active movie in step with
                                                            ' the grid.
                                                            execJSScript(WebBrowser1, "activemovie_id = " & videogrid_getRowDataByIndex(idx, "id") & "; activemovie_position = " & idx & ";", False)
                                                        End If
                                                End Select

                                            End If
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                            If isViewingVideos() Then
                                                Select Case videoPageView
                                                    Case eMediaPlayerPageViews.eFoldersView, eMediaPlayerPageViews.eHomeView
                                                        ' Right mirrors Left. With 10 items and idx 9, the
                                                        ' new value 10 exceeds g_videoGridTotalItems - 1,
                                                        ' which is 9, so the last item stays active.
                                                        Dim idx As Integer = g_videoSelectedParams.Values(0).idx
                                                        idx += 1
                                                        If idx >= 0 And idx <= g_videoGridTotalItems - 1 Then
                                                            Dim id = videogrid_getRowDataByIndex(idx, "id")
                                                            highlightMovieInListAndPage(id, False, videogrid_getRowDataByIndex(idx, "fullpath") & videogrid_getRowDataByIndex(idx, "filename"), False, False)
                                                            execJSScript(WebBrowser1, "activemovie_id = " & videogrid_getRowDataByIndex(idx, "id") & "; activemovie_position = " & idx & ";", False)
                                                        End If
                                                End Select
                                            End If
                                        ElseIf isKeyPressed(System.Windows.Input.Key.I) Then
                                            If isViewingVideos() Then
                                                Select Case videoPageView
                                                    Case eMediaPlayerPageViews.eFoldersView, eMediaPlayerPageViews.eHomeView
                                                        ' Folder and home views ask the page script for info
                                                        ' on its active movie, wrapped by
                                                        ' addExecScriptErrorHandling. The playlist view
                                                        ' instead uses the ID of the first selected grid
                                                        ' row, and the tags view does nothing.
                                                        WebBrowser1.Document.Window.DomWindow.execScript(addExecScriptErrorHandling("showActiveMovieInfo();"))
                                                    Case eMediaPlayerPageViews.ePlaylistView
                                                        If videogrid_getSelectedGridRowsCount() <= 0 Then Exit Sub
                                                        doShowMovieInfo(g_videoSelectedParams(g_videoSelectedParams.Keys(0)).ID, -1, False)
                                                    Case eMediaPlayerPageViews.eTagsView
                                                        'do nothing
                                                End Select
                                            ElseIf bShowingPlaylist Or bShowingVideoClips Then
                                                doShowPlaylistClipInfo(True, False)
                                            End If
                                        ElseIf isKeyPressed(System.Windows.Input.Key.P) Then
                                            ' P plays only in the video views, and O opens the
                                            ' containing folder there or, for a playlist, the
                                            ' playlist's folder.
                                            If isViewingVideos() Then doPlayVideo(False, False, -1, False)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.O) Then
                                            If isViewingVideos() Then
                                                openMovieInFolder()
                                            ElseIf bShowingPlaylist Then
                                                doPlaylistOpenFolder()
                                            End If
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.S) Then
                                            ' Shift+S, Shift+H and Shift+A open search options,
                                            ' raise the category page and navigate with code 6.
                                            ' Shift+F, R, M and W each check one of the view
                                            ' option buttons; checking the button is the whole
                                            ' action here.
                                            showSearchOptions(eCategoryTypes.eVideoAll_Categories, False)
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.H) Then
                                            doRaiseVideoCategoryPageEvent(False)
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.A) Then
                                            doMovieNavigate(6, "")
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.F) Then
                                            optVidOptions2.Checked = True
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.R) Then
                                            optVidOptions3.Checked = True
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.M) Then
                                            optVidOptions4.Checked = True
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.W) Then
                                            optVidOptions5.Checked = True
                                        ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.A) Then
                                            ' In clip or playlist mode Ctrl+A selects all movies.
                                            ' Otherwise the target depends on iVideoPage, which
                                            ' uses eMediaPlayerViews, while the arrow keys above
                                            ' test videoPageView with eMediaPlayerPageViews.
                                            If bShowingPlaylist Or bShowingVideoClips Then
                                                doSelectAllMovies()
                                            Else
                                                Select Case iVideoPage
                                                    Case eMediaPlayerViews.eFoldersView
                                                        doSelectAllVideoCategories()
                                                    Case eMediaPlayerViews.eStorageMediaView
                                                        doSelectAllVideoFolders()
                                                    Case eMediaPlayerViews.eHomeView
                                                        doSelectAllMovies()
                                                    Case eMediaPlayerViews.eTagsView
                                                        doSelectAllVideoTagCategories()
                                                End Select
                                            End If
                                        ElseIf isKeyPressed(System.Windows.Input.Key.R) Then
                                            ' Plain R opens the second video popup menu. It is
                                            ' reached only when Shift is not held, because Shift+R
                                            ' is tested earlier.
                                            If isViewingVideos() Then handleVidPopupMenu(Me.VidPopUpMenu2)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Delete) Then
                                            ' Delete removes only clips or playlist entries, and
                                            ' only in those modes. In the normal video views
                                            ' Delete does nothing at this point.
                                            If bShowingVideoClips Or bShowingPlaylist Then
                                                doRemoveVideoClip()
                                            End If
                                        ElseIf bCtrlKeyPressed And bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.V) Then
                                            ' The category passed to the thumbnail paste depends
                                            ' on the page. Folder and storage pages share
                                            ' eVideo_Folders, and the tags page passes
                                            ' eImageAll_Categories as written.
                                            Select Case iVideoPage
                                                Case eMediaPlayerViews.eFoldersView, eMediaPlayerViews.eStorageMediaView
                                                    PasteVideoThumbnailFromClipboard(eCategoryTypes.eVideo_Folders)
                                                Case eMediaPlayerViews.eHomeView
                                                    PasteVideoThumbnailFromClipboard(eCategoryTypes.eVideoAll_Categories)
                                                Case eMediaPlayerViews.eTagsView
                                                    PasteVideoThumbnailFromClipboard(eCategoryTypes.eImageAll_Categories)
                                            End Select
                                        Else
                                            ' Clipboard copy, cut, paste and cancel-cut for videos
                                            ' apply only on the home page. Escape here cancels a
                                            ' pending cut.
                                            If iVideoPage = eMediaPlayerViews.eHomeView Then
                                                If bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.C) Then
                                                    doCopyCutVideo(ezfpFileOperations.copy)
                                                ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.X) Then
                                                    doCopyCutVideo(ezfpFileOperations.cut)
                                                ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.V) Then
                                                    doPasteVideoFromClipboard(False)
                                                ElseIf isKeyPressed(System.Windows.Input.Key.Escape) Then
                                                    doCancelClipboardVideoCutOperation()
                                                End If
                                            End If
                                        End If
                                    End If
                                Case eMediaTypes.eImages
                                    ' In image mode the maximized picture takes priority over the
                                    ' media info window, which takes priority over the image grid.
                                    If frmMaxPic.Visible Then
                                        ' Arrow, copy and delete keys act only while bMaxNav is
                                        ' set. Left and Right step through media info pictures
                                        ' when that window is open, and through the maximized view
                                        ' otherwise.
                                        If bMaxNav Then
                                            If isKeyPressed(System.Windows.Input.Key.Left) Then
                                                If frmMediaInfo.Visible Then
                                                    frmMediaInfo.doPicNav(-1)
                                                Else
                                                    frmMaxPic.doMaxNav(-1, -1)
                                                End If
                                            ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                                If frmMediaInfo.Visible Then
                                                    frmMediaInfo.doPicNav(1)
                                                Else
                                                    frmMaxPic.doMaxNav(1, -1)
                                                End If
                                            ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.C) Then
                                                frmMaxPic.doCopyImage()
                                            ElseIf isKeyPressed(System.Windows.Input.Key.Delete) Then
                                                ' Delete from the maximized view works only on the
                                                ' home page. Other pages ignore it.
                                                Select Case iImagePage
                                                    Case eMediaPlayerViews.eHomeView
                                                        frmMaxPic.doDeleteImage()
                                                End Select
                                            End If
                                        End If
                                        ' This If is separate from the bMaxNav block, so Escape
                                        ' closes the maximized picture even when navigation is
                                        ' off.
                                        If isKeyPressed(System.Windows.Input.Key.Escape) Then
                                            frmMaxPic.unloadme()
                                        End If
                                    ElseIf frmMediaInfo.Visible Then
                                        ' With only media info open, Left and Right step through
                                        ' its pictures and no other key is handled.
                                        If isKeyPressed(System.Windows.Input.Key.Left) Then
                                            frmMediaInfo.doPicNav(-1)
                                        ElseIf isKeyPressed(System.Windows.Input.Key.Right) Then
                                            frmMediaInfo.doPicNav(1)
                                        End If
                                    ElseIf Not VideoSearch.Visible Then
                                        ' Grid shortcuts run only when neither viewer window is
                                        ' open and the search form is hidden. T adds a tag with -1
                                        ' as its category argument.
                                        If isKeyPressed(System.Windows.Input.Key.T) Then
                                            AddNewTagToMediaWrapper(-1)
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.F) Then
                                            ' Filters are cleared, the picture count is zeroed and
                                            ' brefreshPicsPage is set before the favourites page
                                            ' event is raised, so that event runs with the reset
                                            ' values and starts at page 1.
                                            doClearImageFilters(0, True)
                                            totalPictureCount = 0
                                            brefreshPicsPage = True
                                            doRaiseImagePageEvent("SHOWFAVPICS", 1, False, False, 0, -1, False, False, False, False)
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.S) Then
                                            showSearchOptions(eCategoryTypes.eImageAll_Categories, False)
                                        ElseIf bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.H) Then
                                            doRaiseImageCategoryPageEvent(False)
                                        ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.A) Then
                                            ' The Ctrl+A target depends on the image page:
                                            ' categories, folders, pictures or tag categories.
                                            Select Case iImagePage
                                                Case eMediaPlayerViews.eFoldersView
                                                    doSelectAllImageCategories()
                                                Case eMediaPlayerViews.eStorageMediaView
                                                    doSelectAllImageFolders()
                                                Case eMediaPlayerViews.eHomeView
                                                    doSelectAllPictures()
                                                Case eMediaPlayerViews.eTagsView
                                                    doSelectAllImageTagCategories()
                                            End Select
                                        ElseIf bCtrlKeyPressed And bShiftKeyPressed And isKeyPressed(System.Windows.Input.Key.V) Then
                                            ' Folder and storage pages pass eVideo_Folders and the
                                            ' tags page passes eImageAll_Categories. The home page
                                            ' has no case, so Ctrl+Shift+V does nothing there.
                                            Select Case iImagePage
                                                Case eMediaPlayerViews.eFoldersView, eMediaPlayerViews.eStorageMediaView
                                                    PasteVideoThumbnailFromClipboard(eCategoryTypes.eVideo_Folders)
                                                Case eMediaPlayerViews.eTagsView
                                                    PasteVideoThumbnailFromClipboard(eCategoryTypes.eImageAll_Categories)
                                            End Select
                                        ElseIf iImagePage = eMediaPlayerViews.eHomeView Then
                                            If isKeyPressed(System.Windows.Input.Key.R) Then
                                                ' The rename works on currentPictureID, so the
                                                ' selected picture is copied into it first.
                                                currentPictureID = selectedPictureID
                                                doRenameImage("", "", True, False)
                                            ElseIf isKeyPressed(System.Windows.Input.Key.I) Then
                                                ' All pictures are unselected before the page script
                                                ' shows the active picture's info in the second
                                                ' browser.
                                                doUnselectAllPictures(True, False)
                                                WebBrowser2.Document.Window.DomWindow.execScript(addExecScriptErrorHandling("showActivePictureInfo();"))
                                            ElseIf isKeyPressed(System.Windows.Input.Key.Delete) Then
                                                ' Delete goes through the picture context-menu
                                                ' handler, so it follows the same path as choosing
                                                ' delete from that menu.
                                                handlePictureContextMenu(eContextMenu_Pictures.eDelete)
                                            ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.C) Then
                                                doCopyCutImage(ezfpFileOperations.copy)
                                            ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.X) Then
                                                doCopyCutImage(ezfpFileOperations.cut)
                                            ElseIf bCtrlKeyPressed And isKeyPressed(System.Windows.Input.Key.V) Then
                                                doPasteImageFromClipboard(False)
                                            ElseIf isKeyPressed(System.Windows.Input.Key.Escape) Then
                                                ' Escape cancels a pending image cut. It is tested
                                                ' last, after the Ctrl combinations.
                                                doCancelClipboardImageCutOperation()
                                            End If
                                        End If
                                    End If
                            End Select
                    End Select
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region
End Class
