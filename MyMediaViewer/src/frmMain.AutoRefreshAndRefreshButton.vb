' Keeps the main form's Refresh toolbar button in step with what is on disk for the video and
' picture pages. A check method copies the folders of the current page into an autoRefreshMedia
' job and starts a BackgroundWorker with it. The worker adds up database row counts per folder
' through getMediaCountByPath, then counts matching files in each folder. The completion handler
' turns any difference into a highlighted " Refresh (+n)" label through doToggleRefreshButton.
' That method keeps text, tooltip and highlight state separately for movies and pictures, and the
' hover and colorize helpers repaint the button from the Tag flag "1"/"0" it sets.
Imports System.IO
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient

Partial Public Class frmMain

    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Toolbar button whose Tag, Text1/Text2 and Tooltip1/Tooltip2 carry the per-collection refresh
    ''' state written by doToggleRefreshButton.
    ''' </summary>
    Friend WithEvents tbRefresh As EZFP_ToolStripButton

    ''' <summary>
    ''' When bypassGetMediaContent is False, the directory of the first entry in
    ''' EZFPCurrentMediaInfo_Videos is rescanned before stats and the video object are reloaded, so
    ''' that collection must not be empty or Values(0) throws.
    ''' </summary>
    Public Sub doRefreshCurrentVideoPage(Optional bypassGetMediaContent As Boolean = False)
        If bypassGetMediaContent = False Then
            Dim fpath As String = EZFPCurrentMediaInfo_Videos.Values(0).path
            getMediaContentByDirectory(fpath, 2, False, "", -1, False)
        End If
        getMediaContentStats(2)

        doReloadVideoObject(True, False)
    End Sub

    ''' <summary>
    ''' Rescans the given folder and then shows the videos under that same path.
    ''' </summary>
    Public Sub doRefreshDownloadedVideoFolder(path As String)
        getMediaContentByDirectory(path, 2, False, "", -1, False)
        doShowVideoByPath(0, 0, path)
    End Sub

    ''' <summary>
    ''' Writes a label only when the counts differ; equal counts leave the plain button the
    ''' completion handler has just restored. Example: currentCount 10 and newCount 13 give "
    ''' Refresh (+3)", while newCount 8 would give " Refresh (-2)".
    ''' </summary>
    Private Sub doUpdateRefreshMediaButton(ByRef _autoRefreshMedia As autoRefreshMedia)
        Select Case mediaType
            Case mediaTypes.movies
            Case mediaTypes.pictures
        End Select
        If _autoRefreshMedia.newCount <> _autoRefreshMedia.currentCount Then
            doToggleRefreshButton(True, "", " Refresh (" & If(_autoRefreshMedia.newCount < _autoRefreshMedia.currentCount, "-", "+") & Math.Abs(_autoRefreshMedia.newCount - _autoRefreshMedia.currentCount) & ")", False)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. currentCount is rebuilt from the database here, replacing the
    ''' grid total that doBackgroundVideoRefreshCheck seeded.
    ''' </summary>
    Private Sub bgwAutoRefreshVideos_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwAutoRefreshVideos.DoWork
        ' check all folders on page, see if counts match page counts

        Dim job As autoRefreshMedia = e.Argument
        Try
            job.currentCount = 0

            For Each folder As String In job.folders
                ' Adds the number of rows in the movies table whose fullpath equals this folder.
                job.currentCount += getMediaCountByPath("movies", folder)

                If bgwAutoRefreshVideos.CancellationPending Then

                    Exit For
                End If
            Next

            If bgwAutoRefreshVideos.CancellationPending Then

                ' Exit Try skips the file scan but still falls through to setting e.Result and
                ' e.Cancel.
                Exit Try
            End If

            ' Turns "*.mp4;*.avi" into ".mp4" and ".avi" so the entries match Path.GetExtension,
            ' which keeps the leading dot.
            Dim filetypes() As String = Split(job.filetypes.Replace("*", ""), ";")
            Dim files As IEnumerable(Of String)
            For Each folder As String In job.folders
                ' Only the top level of each folder is scanned, the same scope as the per-folder
                ' fullpath count. Extensions match regardless of case.
                files = SafeEnumerateFiles(folder, "*.*", IO.SearchOption.TopDirectoryOnly).Where(Function(file As String) filetypes.Contains(IO.Path.GetExtension(file), StringComparer.OrdinalIgnoreCase))
                job.newCount += files.Count

                If bgwAutoRefreshVideos.CancellationPending Then

                    Exit For
                End If
            Next
            ' Raising newCount to currentCount means the video check reports only additions
            ' ("+n"). If files were removed, the counts become equal and no label is written.
            If job.newCount < job.currentCount Then
                job.newCount = job.currentCount
            End If
        Catch ex As Exception

        End Try

        ' The job is returned even after an exception, so the completion handler sees whatever
        ' counts were reached.
        e.Result = job

        ' Marks the run as cancelled. Reading e.Result of a cancelled run throws, which is why the
        ' completed handler tests Cancelled first.
        e.Cancel = bgwAutoRefreshVideos.CancellationPending
    End Sub

    Private Sub bgwAutoRefreshVideos_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwAutoRefreshVideos.RunWorkerCompleted
        ' The button is first reset for the current mediaType, so a run that finds no difference
        ' also clears an earlier highlight.
        doToggleRefreshButton(False, , , False)
        If e.Cancelled = False Then

            Dim _autoRefreshMedia As autoRefreshMedia = e.Result
            doUpdateRefreshMediaButton(_autoRefreshMedia)
        End If
    End Sub

    ''' <summary>
    ''' Opens a SQL CE connection on the store behind the entity context db and counts rows of table
    ''' whose fullpath equals path. Any failure yields 0.
    ''' </summary>
    Function getMediaCountByPath(table As String, path As String) As Integer
        Dim retval As Integer = 0
        Try
            Using conn As New SqlServerCe.SqlCeConnection
                conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
                ' The table name is concatenated because a SQL parameter cannot name a table. The
                ' path is bound as an NVarChar(255) parameter instead.
                Dim sS As String = "SELECT count(*) FROM " & table & " WHERE fullpath = @fullpath"
                Using command = New SqlCeCommand(sS, conn)
                    Try
                        command.Parameters.Add("@fullpath", SqlDbType.NVarChar, 255).Value = path
                        conn.Open()
                        ' ExecuteScalar returns an Object that is converted implicitly to Integer.
                        retval = command.ExecuteScalar()
                    Catch ex As Exception

                    End Try
                End Using
                conn.Close()
            End Using
        Catch ex As Exception

        End Try
        Return retval
    End Function


    ''' <summary>
    ''' Starts only when the setting is checked and no video run is in progress; a call during a run
    ''' is simply ignored.
    ''' </summary>
    Public Sub doBackgroundVideoRefreshCheck()
        If frmSettings.chkBackgroundRefreshCheck.Checked Then
            If bgwAutoRefreshVideos.IsBusy <> True Then
                ' Start the asynchronous operation.
                Dim autorefreshObj As New autoRefreshMedia
                autorefreshObj.newCount = 0
                ' Seed value only; DoWork overwrites currentCount with database counts.
                autorefreshObj.currentCount = g_videoGridTotalItems
                autorefreshObj.filter = ""
                autorefreshObj.filetypes = EZFP_VIDEO_FILE_TYPES
                ' Brings the list to "*.ext;*.ext" form. Example: "mp4;avi" has no "*.", so it
                ' becomes "mp4;*.avi", and the prefix step then gives "*.mp4;*.avi". DoWork strips
                ' the asterisks again.
                If autorefreshObj.filetypes.Contains("*.") = False Then
                    autorefreshObj.filetypes = autorefreshObj.filetypes.Replace(";", ";*.")
                End If
                If autorefreshObj.filetypes.StartsWith("*.") = False Then
                    autorefreshObj.filetypes = "*." & autorefreshObj.filetypes
                End If
                autorefreshObj.folders = New Collection
                For Each f As ezfpCategoryPathNode In EZFPCurrentMediaInfo_Videos.Values
                    autorefreshObj.folders.Add(f.path)
                Next
                bgwAutoRefreshVideos.RunWorkerAsync(autorefreshObj)


            End If
        End If
    End Sub
    ''' <summary>
    ''' Picture counterpart of the video check. It runs only when tblPictures exists and has rows,
    ''' uses the image file types as they are, and passes EZFP_IMAGE_FILTER for filterPic.
    ''' Exceptions while building the job are swallowed.
    ''' </summary>
    Public Sub doBackgroundImageRefreshCheck()
        If frmSettings.chkBackgroundRefreshCheck.Checked Then
            Try
                If IsNothing(tblPictures) <> True Then
                    If tblPictures.Count > 0 Then
                        If bgwAutoRefreshPictures.IsBusy <> True Then
                            ' Start the asynchronous operation.
                            Dim autorefreshObj As New autoRefreshMedia
                            autorefreshObj.newCount = 0
                            autorefreshObj.currentCount = totalPictureCount
                            autorefreshObj.filter = EZFP_IMAGE_FILTER
                            autorefreshObj.filetypes = EZFP_IMAGE_FILE_TYPES

                            autorefreshObj.folders = New Collection
                            For Each f As ezfpCategoryPathNode In EZFPCurrentMediaInfo_Images.Values
                                autorefreshObj.folders.Add(f.path)
                            Next
                            bgwAutoRefreshPictures.RunWorkerAsync(autorefreshObj)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same two passes as the video worker, except that files for which filterPic returns True are
    ''' subtracted and newCount is not raised to currentCount, so "-n" can appear.
    ''' </summary>
    Private Sub bgwAutoRefreshPictures_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwAutoRefreshPictures.DoWork
        ' check all folders on page, see if counts match page counts

        Dim job As autoRefreshMedia = e.Argument
        Try
            job.currentCount = 0

            For Each folder As String In job.folders
                ' Adds rows in the pictures table whose fullpath equals this folder.
                job.currentCount += getMediaCountByPath("pictures", folder)
                If bgwAutoRefreshPictures.CancellationPending Then

                    Exit For
                End If
            Next

            If bgwAutoRefreshPictures.CancellationPending Then

                Exit Try
            End If

            Dim filetypes() As String = Split(job.filetypes.Replace("*", ""), ";")
            Dim files As IEnumerable(Of String)
            For Each folder As String In job.folders 'check each folder assuming 1 or more new pictures could have been copied to that location
                files = SafeEnumerateFiles(folder, "*.*", IO.SearchOption.TopDirectoryOnly).Where(Function(file As String) filetypes.Contains(IO.Path.GetExtension(file), StringComparer.OrdinalIgnoreCase))
                ' Every matching file is counted first, then one is subtracted per file filterPic
                ' accepts. Example: 5 matching files with 2 accepted add 3 to newCount.
                job.newCount += files.Count


                For Each s As String In files
                    If bgwAutoRefreshPictures.CancellationPending Then
                        ' newCount is zeroed on cancellation, but the result is marked cancelled
                        ' anyway and is not shown.
                        job.newCount = 0
                        Exit For
                    End If
                    If filterPic(s, job.filter) Then
                        job.newCount -= 1
                    End If
                Next

                If bgwAutoRefreshPictures.CancellationPending Then
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        e.Result = job

        e.Cancel = bgwAutoRefreshPictures.CancellationPending
    End Sub

    Private Sub bgwAutoRefreshPictures_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwAutoRefreshPictures.RunWorkerCompleted
        ' Same reset-then-update sequence as the video completion handler.
        doToggleRefreshButton(False, , , False)
        If e.Cancelled = False Then

            Dim _autoRefreshMedia As autoRefreshMedia = e.Result
            doUpdateRefreshMediaButton(_autoRefreshMedia)
        End If
    End Sub

    ''' <summary>
    ''' Hovering shows a hand cursor and a green flat gradient while highlighted (Tag "1"),
    ''' otherwise the page-header color. A stored per-collection tooltip wins. Otherwise the tooltip
    ''' comes from the current page's web browser.
    ''' </summary>
    Private Sub tbRefresh_MouseEnter(sender As Object, e As EventArgs) Handles tbRefresh.MouseEnter
        Me.Cursor = Cursors.Hand
        If tbRefresh.Tag = "1" Then
            doColorizeRefreshButtonGradient(True)
        Else
            doColorizeRefreshButtonGradient(False)
        End If
        Dim tooltip As String = ""

        If isRefreshEnabled() Then

            ' A jQuery expression evaluated inside the page through eval. It reads the title
            ' attribute of #refresh-content, so it needs jQuery and that element on the loaded
            ' page.
            tooltip = "$('#refresh-content').attr('title');"
            Select Case mediaType
                Case mediaTypes.movies
                    ' Video clip and playlist views skip the page query and leave the tooltip
                    ' empty.
                    If Not bShowingVideoClips And Not bShowingPlaylist Then
                        tooltip = CType(WebBrowser1.Document.InvokeScript("eval", New Object() {tooltip}), [String])
                    Else
                        tooltip = ""
                    End If
                Case mediaTypes.pictures
                    tooltip = CType(WebBrowser2.Document.InvokeScript("eval", New Object() {tooltip}), [String])

            End Select
        End If
        Select Case mediaType
            Case mediaTypes.movies
                If tbRefresh.Tooltip1.Length > 0 Then
                    tbRefresh.ToolTipText = tbRefresh.Tooltip1
                Else
                    tbRefresh.ToolTipText = tooltip
                End If
            Case mediaTypes.pictures
                If tbRefresh.Tooltip2.Length > 0 Then
                    tbRefresh.ToolTipText = tbRefresh.Tooltip2
                Else
                    tbRefresh.ToolTipText = tooltip
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Only the highlighted state changed the hover gradient away from the header color, so only it
    ''' is restored here.
    ''' </summary>
    Private Sub tbRefresh_MouseLeave(sender As Object, e As EventArgs) Handles tbRefresh.MouseLeave
        Me.Cursor = Cursors.Default
        If tbRefresh.Tag = "1" Then
            doColorizeRefreshButtonGradient(False)
        End If
    End Sub

    ''' <summary>
    ''' Computes one color with calcHighlightBorder, from a green or from the page-header color.
    ''' That color goes to every gradient stop and border of the selected and pressed appearances,
    ''' giving a flat fill.
    ''' </summary>
    Private Sub doColorizeRefreshButtonGradient(highlight As Boolean)
        Dim _exact As Color

        If highlight = True Then

            _exact = calcHighlightBorder("#13A00F", Nothing, 40, True)
        Else
            _exact = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)
        End If


        ' set tab
        AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientBegin = _exact
        AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientMiddle = _exact
        AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientEnd = _exact


        AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientBegin = _exact
        AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientMiddle = _exact
        AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientEnd = _exact

        AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.Border = _exact
        AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = _exact

    End Sub

    ''' <summary>
    ''' Tag is set first so the hover handlers know the state. Comparing BackColor skips recoloring
    ''' when the button already shows that state.
    ''' </summary>
    Private Sub doColorizeRefreshButton(highlight As Boolean)
        Dim ht As Integer = 24
        If highlight = True Then
            tbRefresh.Tag = "1"
            If tbRefresh.BackColor = ColorTranslator.FromHtml("#18AB3A") Then
                ' already highlighted
            Else


                tbRefresh.BackColor = ColorTranslator.FromHtml("#18AB3A")
                tbRefresh.ForeColor = ColorTranslator.FromHtml("#ffffff")
                ' The 24×24 icon is recolored from black to white. It is cloned because the Using
                ' block disposes the recolored bitmap.
                Using _Bmp As Bitmap = doRecolorImage(My.Resources.ezfp_menuicon_refresh, ColorTranslator.FromHtml("#000000"), ColorTranslator.FromHtml("#ffffff"), ht, ht, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                    tbRefresh.Image = _Bmp.Clone
                End Using
            End If

        Else
            tbRefresh.Tag = "0"
            If tbRefresh.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor) Then
                ' already restored
            Else
                ' Also resets the hover gradient to the header color, so a later hover does not
                ' show green.
                doColorizeRefreshButtonGradient(False)
                tbRefresh.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
                tbRefresh.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
                ' The icon is recolored from black to the page-header fore color, cloned for the
                ' same reason as the highlighted icon.
                Using _Bmp As Bitmap = doRecolorImage(My.Resources.ezfp_menuicon_refresh, ColorTranslator.FromHtml("#000000"), ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), ht, ht, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                    tbRefresh.Image = _Bmp.Clone


                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Static locals keep the video and picture label state between calls, and the slot is chosen
    ''' by mediaType at call time. switchCollection reapplies the stored highlight for the
    ''' now-current collection without changing its text. highlight True stores text and tooltip and
    ''' flags new content. Anything else clears that slot.
    ''' </summary>
    Public Sub doToggleRefreshButton(highlight As Boolean, Optional _tooltip As String = "", Optional _text As String = "", Optional switchCollection As Boolean = False)
        Static newVideoContent As Boolean = False
        Static newPictureContent As Boolean = False
        Static vtooltip As String = ""
        Static ptooltip As String = ""
        Static vtext As String = ""
        Static ptext As String = ""
        If switchCollection = True Then
            Select Case mediaType
                Case mediaTypes.movies
                    If newVideoContent = True Then
                        doColorizeRefreshButton(True)
                    Else
                        doColorizeRefreshButton(False)
                    End If
                Case mediaTypes.pictures
                    If newPictureContent = True Then
                        doColorizeRefreshButton(True)
                    Else
                        doColorizeRefreshButton(False)
                    End If
            End Select

        ElseIf highlight = True Then
            Select Case mediaType
                Case mediaTypes.movies
                    vtext = _text
                    vtooltip = _tooltip
                    newVideoContent = True
                Case mediaTypes.pictures
                    ptext = _text
                    ptooltip = _tooltip
                    newPictureContent = True
            End Select


            doColorizeRefreshButton(True)
        Else
            Select Case mediaType
                Case mediaTypes.movies
                    vtooltip = ""
                    vtext = ""
                    newVideoContent = False
                Case mediaTypes.pictures
                    ptooltip = ""
                    ptext = ""
                    newPictureContent = False
            End Select
            doColorizeRefreshButton(False)
        End If
        Select Case mediaType
            Case mediaTypes.movies
                tbRefresh.Tooltip1 = vtooltip
                tbRefresh.Text1 = vtext
            Case mediaTypes.pictures
                tbRefresh.Tooltip2 = ptooltip
                tbRefresh.Text2 = ptext
        End Select
        ' Shows the stored text for the current collection, or the default " Refresh" when none is
        ' stored.
        Select Case mediaType
            Case mediaTypes.movies
                If tbRefresh.Text1.Length > 0 Then
                    tbRefresh.Text = tbRefresh.Text1
                Else
                    tbRefresh.Text = " Refresh"
                End If
            Case mediaTypes.pictures
                If tbRefresh.Text2.Length > 0 Then
                    tbRefresh.Text = tbRefresh.Text2
                Else
                    tbRefresh.Text = " Refresh"
                End If
        End Select
        ' Forces a repaint so the new colors, icon and text appear at once.
        tbRefresh.Invalidate()
    End Sub


    ''' <summary>
    ''' Stops image background work, flags the auto refresh and clears the picture highlight. It
    ''' then sets navigation key 3 and enables tmrNavImages, leaving the reload itself to that
    ''' timer's handler.
    ''' </summary>
    Private Sub doAutoRefreshNewImages()
        doStopImageBackgroundProcess()
        bDoingAutoRefreshPictures = True
        doToggleRefreshButton(False)

        ezfpImageNavigationData.key = 3
        tmrNavImages.Enabled = True

    End Sub


    Private Sub AddToFavoritesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToFavoritesToolStripMenuItem.Click
        handlePictureContextMenu(7)
    End Sub

    Private Sub OpenFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenFolderToolStripMenuItem.Click
        doFolderCategoryMenuOption(2)
    End Sub


    ''' <summary>
    ''' Stores the context value in g_VideoObjectContext for other code to read.
    ''' </summary>
    Public Sub doSetVideoObjectContext(ctx As Integer)
        g_VideoObjectContext = ctx
    End Sub

    Public Sub doSetImageObjectContext(ctx As Integer)
        g_ImageObjectContext = ctx
    End Sub
End Class
