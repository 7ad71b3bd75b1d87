' Switches the main form between its video panel and its picture panel, either by docking the
' chosen panel at once or by sliding both panels sideways across pnlBackFill. toggleMainPanel is
' the entry point: it swaps status-strip text, menu states and navigation for the chosen media
' type, then calls doMainPanelTransition. doMainPanelTransition undocks the panels, snapshots the
' outgoing one, and lets SlideMainPanels step their Left values until done. It then re-docks and
' saves the choice under "ezfppanelview". Video context-menu clicks are routed through
' handleVidPopupMenu by the item name's numeric suffix. doEZFPRenameVideo renames a video on disk
' and updates its subtitle file, thumbnail record, database row and grid display.
#Region "Imports"

Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports SharpCompress.Archive
Imports SharpCompress.Common
Imports SharpCompress.Readers
Imports System.Data.Entity
Imports MyMediaViewer.ImageTools
Imports SharpCompress
Imports MediaInfoNET
Imports HtmlAgilityPack
Imports System.Drawing.Imaging
Imports System.Drawing
Imports Newtonsoft.Json
Imports MyMediaViewer.Code.EZFPJSON
Imports System.Security.AccessControl

#End Region


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Splits a string such as "CTRL+SHIFT+F" into modifier flags (ctrl and shift set, alt cleared)
    ''' and a key name. It strips the modifier words and "+" signs, leaving "F", which KeysConverter
    ''' turns into Keys.F before it is sent with the flags.
    ''' </summary>
    Private Sub sendCustomHotKey(ByVal hkey As String)
        'quick function to send hotkey string to program

        If InStr(hkey, "SHIFT") > 0 Then hotkey.shift = True Else hotkey.shift = False
        If InStr(hkey, "ALT") > 0 Then hotkey.alt = True Else hotkey.alt = False
        If InStr(hkey, "CTRL") > 0 Then hotkey.ctrl = True Else hotkey.ctrl = False
        hkey = Replace(hkey, "SHIFT", "")
        hkey = Replace(hkey, "ALT", "")
        hkey = Replace(hkey, "CTRL", "")
        hkey = Replace(hkey, "+", "")

        hkey = Trim(hkey)
        Dim converter As New KeysConverter()
        sendKeyPress(CType(converter.ConvertFromString(hkey), Keys), hotkey.alt, hotkey.ctrl, , hotkey.shift)

    End Sub

    ''' <summary>
    ''' True only between the snapshot and the re-dock of a sliding transition, while both panels
    ''' are undocked and moving.
    ''' </summary>
    Public m_doingpaneltransition As Boolean


    ''' <summary>
    ''' In slide mode the static m_PreviousPanelSetting is False for video showing and True for
    ''' pictures showing. It starts False, which counts as the video panel already showing. A slide
    ''' request for the panel already showing returns before anything moves. The non-slide path has
    ''' no such check and always re-docks. Both paths end by persisting the setting and resizing.
    ''' </summary>
    Private Sub doMainPanelTransition(ByVal bShowVideoPanel As Boolean, Optional ByVal bypassslide As Boolean = False)
        Static m_PreviousPanelSetting As Boolean = False
        Dim bDoMainPanelSlide As Boolean = True
        If ((frmSettings.chkMainPanelSlide.Checked) And (Not bypassslide)) Then
            bDoMainPanelSlide = True
        Else
            bDoMainPanelSlide = False
        End If

        ' Continues only on a real change, for example showing video while the static is True
        ' (pictures showing).
        If bDoMainPanelSlide Then
            If bShowVideoPanel Then
                If m_PreviousPanelSetting = True Then
                Else
                    Exit Sub
                End If
            Else
                If m_PreviousPanelSetting = False Then
                Else
                    Exit Sub
                End If
            End If


            ' Timer1 is held off for the whole slide and turned back on after the Try, even when
            ' an exception was swallowed.
            Timer1.Enabled = False
            Try

                ' Lays the panels side by side at full backing size. To show video, MoviePanel
                ' sits one width to the left and PicturePanel at 0, so both slide right. To show
                ' pictures, MoviePanel is at 0 and PicturePanel one width to the right, so both
                ' slide left.
                MoviePanel.Dock = DockStyle.None
                MoviePanel.Top = 0
                If bShowVideoPanel = False Then
                    MoviePanel.Left = 0
                Else
                    MoviePanel.Left = 0 - pnlBackFill.Width
                End If

                MoviePanel.Width = pnlBackFill.Width
                MoviePanel.Height = pnlBackFill.Height

                PicturePanel.Dock = DockStyle.None
                PicturePanel.Top = 0
                If bShowVideoPanel = False Then
                    PicturePanel.Left = pnlBackFill.Width
                Else
                    PicturePanel.Left = 0
                End If

                PicturePanel.Width = pnlBackFill.Width
                PicturePanel.Height = pnlBackFill.Height

                ' Lets the new bounds apply before the window is captured.
                DoEvents(False)

                PicturePanel.Visible = True

                MoviePanel.Visible = True

                m_doingpaneltransition = True

                Dim ssc As New ScreenShot.ScreenCapture
                Dim pnlScreenPic As DoubleBufferedPanel = If(bShowVideoPanel = True, PicturePanel, MoviePanel)

                ' Paints the outgoing panel's current look into its own BackgroundImage; this
                ' snapshot is what the hasVideoTransitionImage and hasImageTransitionImage flags
                ' record.
                pnlScreenPic.BackgroundImage = ssc.PrintCaptureWindow(pnlScreenPic.Handle)


                ' The incoming panel's split container is hidden during the slide only if that
                ' panel already holds a snapshot from an earlier transition. Otherwise its live
                ' content stays visible, and SlideMainPanels caps the step at 20.
                If bShowVideoPanel = False Then

                    hasVideoTransitionImage = True
                    If hasImageTransitionImage = True Then
                        SplitContainerPictures.Visible = False
                    Else
                        SplitContainerPictures.Visible = True
                    End If

                Else

                    hasImageTransitionImage = True
                    If hasVideoTransitionImage = True Then
                        SplitContainer3.Visible = False
                    Else
                        SplitContainer3.Visible = True
                    End If


                End If


                ' Both browsers are disabled while the panels move and enabled again after the
                ' re-dock.
                WebBrowser1.Enabled = False
                WebBrowser2.Enabled = False

                SlideMainPanels(bShowVideoPanel)

                ' Snaps the panels to their exact final positions, because the last slide step can
                ' overshoot 0 or stop at the time limit. It then docks the incoming panel with
                ' Fill, restores its split container and records which panel now shows.
                Select Case bShowVideoPanel
                    Case True

                        MoviePanel.Left = 0
                        PicturePanel.Left = pnlBackFill.Width


                        MoviePanel.Dock = DockStyle.Fill
                        MoviePanel.BringToFront()

                        SplitContainer3.Visible = True

                        m_PreviousPanelSetting = False

                    Case Else


                        PicturePanel.Left = 0
                        MoviePanel.Left = 0 - MoviePanel.Width


                        PicturePanel.Dock = DockStyle.Fill
                        PicturePanel.BringToFront()

                        SplitContainerPictures.Visible = True

                        m_PreviousPanelSetting = True
                End Select

                m_doingpaneltransition = False

                WebBrowser1.Enabled = True
                WebBrowser2.Enabled = True


            Catch ex As Exception

            End Try

            Timer1.Enabled = True
        Else

            Select Case bShowVideoPanel
                Case True

                    MoviePanel.Dock = DockStyle.Fill
                    MoviePanel.Visible = True
                    MoviePanel.BringToFront()

                    SplitContainer3.Visible = True

                    m_PreviousPanelSetting = False

                Case Else
                    PicturePanel.Dock = DockStyle.Fill

                    PicturePanel.Visible = True
                    PicturePanel.BringToFront()
                    SplitContainerPictures.Visible = True

                    m_PreviousPanelSetting = True
            End Select

        End If

        ' Stored as 0 for the video panel and 1 for the picture panel.
        Call setConfigValueByParam("ezfppanelview", If(m_PreviousPanelSetting = False, 0, 1))

        resizeControls()

    End Sub

    ''' <summary>
    ''' Moves both panels in steps until the incoming panel reaches 0 or elapsedTime, counted from
    ''' elapsedTimerInit, exceeds 2. The step is the smallest multiple of 50 from 50 to 800 that is
    ''' still beyond the remaining distance, divided by 10, so the slide slows near the end.
    ''' Example: MoviePanel.Left of -730 gives xcntr 750 and a step of 75, while -30 gives 5. When
    ''' the distance is 800 or more, no multiple matches and the previous step is kept, starting at
    ''' 120.
    ''' </summary>
    Private Sub SlideMainPanels(ByVal bShowVideoPanel As Boolean)

        elapsedTimerInit()
        Dim xcntr As Integer, xslidespeed, origspeed As Integer
        xslidespeed = 120

        origspeed = xslidespeed
        If bShowVideoPanel = True Then
            Do While MoviePanel.Left < 0

                xcntr = 50

                Do
                    If MoviePanel.Left > (xcntr * -1) Then
                        xslidespeed = xcntr / 10
                        Exit Do
                    End If
                    xcntr = xcntr + 50
                Loop While xcntr < 801

                If xslidespeed <= 0 Then xslidespeed = origspeed
                ' Without a snapshot on the incoming video panel, steps are capped at 20 pixels.
                If hasVideoTransitionImage = False Then

                    If xslidespeed > 20 Then xslidespeed = 20

                End If

                PicturePanel.Left += xslidespeed
                MoviePanel.Left += xslidespeed


                DoEvents()

                If elapsedTime() > 2 Then Exit Do


            Loop

        Else

            ' Mirror of the video case using PicturePanel.Left, which counts down from a positive
            ' offset. For example, Left of 120 gives xcntr 150 and a step of 15.
            Do While PicturePanel.Left > 0


                xcntr = 50

                Do
                    If PicturePanel.Left < xcntr Then
                        xslidespeed = xcntr / 10
                        Exit Do
                    End If
                    xcntr = xcntr + 50
                Loop While xcntr < 801
                If xslidespeed <= 0 Then xslidespeed = origspeed
                If hasImageTransitionImage = False Then

                    If xslidespeed > 20 Then xslidespeed = 20

                End If

                MoviePanel.Left -= xslidespeed
                PicturePanel.Left -= xslidespeed


                DoEvents()


                If elapsedTime() > 2 Then Exit Do

            Loop

        End If

    End Sub

    ''' <summary>
    ''' m_bShowingVideo is 1 after switching to pictures, 0 after switching to video and -1 before
    ''' any call, so the first call always counts as a change. Each branch saves the status text
    ''' currently shown into one set of statics and restores the set saved by the opposite branch. A
    ''' saved text that is blank or reports zero items is rebuilt with updateStatusStrip instead. A
    ''' request for the media already showing only refreshes the refresh button.
    ''' </summary>
    Public Sub toggleMainPanel(ByVal bMovie As Boolean, Optional ByVal bypassslide As Boolean = False)
        Static m_VideoPanelStatus As String = ""
        Static m_VideoPanelFolderDisp As String = ""
        Static m_VideoPanelTooltipStatusFolderDisp As String = ""

        Static m_PictureJSStatusBar As String = ""
        Static m_PictureJSFolderDisp As String = ""
        Static m_PictureJSTooltipStatusFolderDisp As String = ""

        Static m_bShowingVideo As Integer = -1


        Dim bIsDifferent As Boolean = True

        ' When g_ApplicationExit is 99, the method does nothing.
        If g_ApplicationExit = 99 Then Exit Sub

        g_bypassKeyboardShortcuts = False



        doHideTagImage()
        If VideoSearch.Visible = True Then VideoSearch.Hide()
        If frmMediaInfo.Visible = True Then frmMediaInfo.Hide()

        If bMovie = False Then
            If m_bShowingVideo = 1 Then bIsDifferent = False
            If bIsDifferent Then

                m_bShowingVideo = 1
                mediaType = mediaTypes.pictures
                ' Leaving the video view stops any background thumbnail-hover generation and
                ' resets the preview.
                If isVideoThumbnailPreview() Then
                    Call doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
                    doMovieThumbPreview(0, 0, 0)
                End If

                doToggleImageDisplaySettings()
                doToggleNavigationControls(1, True)

                bWebWait = False
                WebBrowser2.Visible = True
                CustomVideoThumbnailCreatorToolStripMenuItem.Enabled = False
                WatchFullScreenMovieToolStripMenuItem.Enabled = False
                MovieInfoToolStripMenuItem.Enabled = False
                m_PictureJSStatusBar = tsStatus.Text
                m_PictureJSFolderDisp = tsFolderName.Text
                m_PictureJSTooltipStatusFolderDisp = tsFolderName.Tag

                If m_VideoPanelStatus.Trim.Length > 0 And m_VideoPanelStatus.StartsWith("Total Images: 0") = False Then
                    tsStatus.Text = m_VideoPanelStatus
                    tsFolderName.Text = m_VideoPanelFolderDisp

                    tsFolderName.Visible = (tsFolderName.Text.Trim.Length > 0)

                    tsFolderName.Tag = m_VideoPanelTooltipStatusFolderDisp
                    ' Cleared after restoring, so the next switch saves fresh text instead of
                    ' reusing stale text.
                    m_VideoPanelStatus = ""
                Else
                    updateStatusStrip(1, IIf(iImagePage = ImagePages.PopularImages, True, False))
                End If

                tsSelectedImageItems.Visible = If(tsSelectedImageItems.Text = "", False, True)
                tsSelectedVideoItems.Visible = False
                doBindAutocompleteTagInputs(1)
            Else
                bIsDifferent = False
            End If

        Else

            If m_bShowingVideo = 0 Then bIsDifferent = False

            If bIsDifferent Then

                m_bShowingVideo = 0
                mediaType = mediaTypes.movies
                doToggleVideoDisplaySettings()
                doToggleNavigationControls(0, True)

                bWebWait = False
                ' Clip or playlist views use WebBrowser3; the normal video list uses WebBrowser1.
                If bShowingVideoClips Or bShowingPlaylist Then
                    WebBrowser3.Visible = True
                Else
                    WebBrowser1.Visible = True
                End If
                CustomVideoThumbnailCreatorToolStripMenuItem.Enabled = True
                WatchFullScreenMovieToolStripMenuItem.Enabled = True
                MovieInfoToolStripMenuItem.Enabled = True
                m_VideoPanelStatus = tsStatus.Text

                m_VideoPanelFolderDisp = tsFolderName.Text
                m_VideoPanelTooltipStatusFolderDisp = tsFolderName.Tag
                If m_PictureJSStatusBar.Trim.Length > 0 And m_PictureJSStatusBar.StartsWith("Total Videos: 0") = False Then

                    tsStatus.Text = m_PictureJSStatusBar
                    tsFolderName.Text = m_PictureJSFolderDisp

                    tsFolderName.Visible = (tsFolderName.Text.Trim.Length > 0)
                    tsFolderName.Tag = m_PictureJSTooltipStatusFolderDisp
                    m_PictureJSStatusBar = ""
                Else
                    updateStatusStrip(0, IIf(iVideoPage = VideoPages.PopularVideos, True, False))
                End If

                tsSelectedVideoItems.Visible = If(tsSelectedVideoItems.Text = "", False, True)
                tsSelectedImageItems.Visible = False

                doBindAutocompleteTagInputs(0)


            Else
                bIsDifferent = False
            End If

        End If

        ' The panel transition, form-position save, title update and resize run only on an actual
        ' change of media type.
        If bIsDifferent Then

            doHighlightToolbarMediaButton()

            doMainPanelTransition(bMovie, bypassslide)

            saveFormPositions()

            doToggleApplicationTitle()

            resizeControls()

        End If

        doToggleRefreshButton(False, , , True)

    End Sub

    ''' <summary>
    ''' Invalidates the strip of pnlTopBorder under each of the two media buttons, so whatever that
    ''' panel paints beneath them is redrawn. Each rectangle starts at the button's x offset inside
    ''' ToolBarStrip1 and one button height below the strip top. It is the button's width wide and
    ''' reaches from the button's bottom to the border's height.
    ''' </summary>
    Public Sub doHighlightToolbarMediaButton()

        pnlTopBorder.Invalidate(New Rectangle(ToolBarStrip1.Left + tbMovies.Bounds.Left, ToolBarStrip1.Top + tbMovies.Bounds.Height, tbMovies.Bounds.Width,
                                        pnlTopBorder.Height - tbMovies.Bounds.Bottom))

        pnlTopBorder.Invalidate(New Rectangle(ToolBarStrip1.Left + tbPictures.Bounds.Left, ToolBarStrip1.Top + tbPictures.Bounds.Height, tbPictures.Bounds.Width,
                                        pnlTopBorder.Height - tbPictures.Bounds.Bottom))
    End Sub

    Private Sub VidPopUpMenu1_Click(sender As System.Object, e As System.EventArgs) Handles VidPopUpMenu1.Click
        handleVidPopupMenu(VidPopUpMenu1)
    End Sub
    ''' <summary>
    ''' Does nothing unless at least one grid row is selected. Cases 1 to 3 act on the first entry
    ''' of g_videoSelectedParams. The action comes from the menu item's name with "VidPopUpMenu"
    ''' removed, so VidPopUpMenu2 selects case "2".
    ''' </summary>
    Public Sub handleVidPopupMenu(ByRef pmenu As ToolStripMenuItem)
        If (videogrid_getSelectedGridRowsCount() > 0) Then
            Dim menudata As VideoSelectedParams = g_videoSelectedParams.Values(0)

            Dim mname As String = Replace(pmenu.Name, "VidPopUpMenu", "")
            Dim i As Integer
            Select Case mname
                Case "1" ' View video
                    doPlayVideo()

                Case "2" 'edit filename
                    Dim strInput As String = menudata.fullpath & menudata.filename
                    Dim bMovieFileexists As Boolean = doesMovieExist(strInput)
                    If bMovieFileexists = False Then Exit Sub
                    ' Starts in-page editing by setting the script flag ezfp_background_edit and
                    ' clicking the filename element. Stacked view uses the "g" + ID + "_filename"
                    ' element id; other views use ID + "_mn".
                    Select Case videoPageView
                        Case Pages.Stacked
                            execJSScript(WebBrowser1, "ezfp_background_edit = true; $('#g" & menudata.ID & "_filename').click();")
                        Case Else
                            execJSScript(WebBrowser1, "ezfp_background_edit = true; $('#" & menudata.ID & "_mn').click();")
                    End Select
                Case "3" 'delete video

                    deleteVideo()

                Case "4" 'copy the full path and filename to the clipboard
                    Dim stringToCopy As String = ""

                    ' Joins every selected video's full path with CRLF, so two selections give
                    ' "path1" CRLF "path2".
                    For i = 0 To g_videoSelectedParams.Count - 1
                        menudata = g_videoSelectedParams(g_videoSelectedParams.Keys(i))
                        If stringToCopy.Length > 0 Then stringToCopy = stringToCopy & vbCrLf
                        stringToCopy = stringToCopy & menudata.fullpath & menudata.filename
                    Next
                    copyTextToClipboard(stringToCopy)
            End Select
        End If
    End Sub
    Private Sub VidPopUpMenu2_Click(sender As System.Object, e As System.EventArgs) Handles VidPopUpMenu2.Click
        handleVidPopupMenu(VidPopUpMenu2)
    End Sub

    Private Sub VidPopUpMenu3_Click(sender As System.Object, e As System.EventArgs) Handles VidPopUpMenu3.Click
        handleVidPopupMenu(VidPopUpMenu3)
    End Sub

    Private Sub VidPopUpMenu4_Click(sender As System.Object, e As System.EventArgs) Handles VidPopUpMenu4.Click
        handleVidPopupMenu(VidPopUpMenu4)
    End Sub

    ''' <summary>
    ''' Paths are built as fpath &amp; name &amp; ext, so ext carries its own dot, as ".srt" does.
    ''' skipExistingFileCheck bypasses both the missing-source and existing-target checks. The file
    ''' is then renamed only if the old one exists, but the thumbnail record is updated anyway.
    ''' Returns True only when the new file is found afterwards and the update SQL has been issued.
    ''' Any exception inside the rename block is swallowed and leaves the result False.
    ''' </summary>
    Public Function doEZFPRenameVideo(ByRef fpath As String, ByRef oldMovieName As String, ByRef newMovieName As String,
                                      ByRef ext As String, ByRef movieID As Integer, ByVal updateUI As Boolean,
                                       Optional ByVal skipExistingFileCheck As Boolean = False) As Boolean

        Dim bSuccess As Boolean = False


        Dim bWasPlaying As Boolean = False
        ' With updateUI, a file that is currently playing is stopped first. It is restarted at the
        ' end under whichever name exists then.
        If EZFPGlobalMovieName = fpath & oldMovieName & ext And updateUI Then
            bWasPlaying = True
            KillVidProcess()
        End If
        If System.IO.File.Exists(fpath & oldMovieName & ext) = False And skipExistingFileCheck = False Then
            If updateUI Then frmEZFPMessageBox.showEZFPMsgBox("File not found!")
        Else
            If System.IO.File.Exists(fpath & newMovieName & ext) = False Or skipExistingFileCheck Then
                Try
                    If System.IO.File.Exists(fpath & oldMovieName & ext) Then FileSystem.Rename(fpath & oldMovieName & ext, fpath & newMovieName & ext)
                    g_VideoThumbnailTools.updateThumbnailVideoname(fpath & oldMovieName & ext, fpath & newMovieName & ext)
                    ' The matching subtitle file follows the rename only when no subtitle already
                    ' has the new name.
                    If System.IO.File.Exists(fpath & oldMovieName & ".srt") Then
                        If System.IO.File.Exists(fpath & newMovieName & ".srt") = False Then
                            FileSystem.Rename(fpath & oldMovieName & ".srt", fpath & newMovieName & ".srt")
                        End If
                    End If
                    ' Dir with vbHidden Or vbReadOnly confirms the renamed file exists, including
                    ' hidden or read-only files, before the database and currentMovie are changed.
                    If Dir(fpath & newMovieName & ext, vbHidden Or vbReadOnly) <> "" Then
                        Call ExecSQL("UPDATE movies SET filename = {0} where ID = {1}", {newMovieName & ext, movieID})
                        If (fpath & oldMovieName & ext = currentMovie) Then
                            currentMovie = fpath & newMovieName & ext
                        End If
                        If updateUI Then

                            Call videogrid_doUpdateData(movieID, videogrid_getIndexOfSelectedRow, "filename", newMovieName & ext)


                            Try
                                Dim ts As String
                                ts = If(videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow, "title"), "")
                                doUpdateDisplay_VideoNameAndTitle(movieID, fpath & newMovieName & ext, ts)
                                ' Single quotes in the new name are escaped because the name is
                                ' placed inside a single-quoted script string.
                                execJSScript(WebBrowser1, "if($('#ezfp_" & movieID & "_filename').length){$('#ezfp_" & movieID & "_filename').text('" & Replace(newMovieName & ext, "'", "\'") & "')}")
                            Catch ex As Exception

                            End Try

                        End If
                        bSuccess = True
                    End If
                Catch ex As Exception
                End Try
            Else
                If updateUI Then frmEZFPMessageBox.showEZFPMsgBox("Filename already exists!")
            End If

        End If
        If bWasPlaying Then

            Call Playit(movieID, fpath & If(System.IO.File.Exists(fpath & oldMovieName & ext), oldMovieName, newMovieName) & ext, False, False, False, False, False, -1)

        End If
        Return bSuccess
    End Function


    ''' <summary>
    ''' Status-strip label whose Text holds the folder display and whose Tag holds tooltip text;
    ''' toggleMainPanel swaps both per media type.
    ''' </summary>
    Friend WithEvents tsFolderName As System.Windows.Forms.ToolStripStatusLabel
End Class
