Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Main menu and tool strip"

    Private Sub tbMovies_Click(sender As Object, e As EventArgs) Handles tbMovies.Click, ShowMoviesToolStripMenuItem.Click
        toggleMainPanel(True)
    End Sub

    Private Sub tbPictures_Click(sender As Object, e As EventArgs) Handles tbPictures.Click
        toggleMainPanel(False)
    End Sub

    ''' <summary>
    ''' Plays the selected video and puts the EazyFlixPix player in full screen. An external player
    ''' is left as it opens.
    ''' </summary>
    Private Sub WatchFullScreenMovieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WatchFullScreenMovieToolStripMenuItem.Click
        doPlayVideo()
        If frmEmbeddedWMP.Visible AndAlso Not frmEmbeddedWMP.isEZFPPlayerMaximized() Then
            frmEmbeddedWMP.toggleFullScreen(True)
        End If
    End Sub

    Private Sub CleanremoveInaccessableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CleanremoveInaccessableToolStripMenuItem.Click
        doFindVidInaccessible()
    End Sub

    ''' <summary>
    ''' The checks show the generator chosen in the settings (rbThumbnailGenerator2 default,
    ''' rbThumbnailGenerator3 Movie Thumbnailer); choosing one checks its settings button, which
    ''' saves "thumbgenerator".
    ''' </summary>
    Private Sub ThumbnailGeneratorToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles ThumbnailGeneratorToolStripMenuItem.DropDownOpening
        ThumbnailGeneratorDefaultToolStripMenuItem.Checked = frmSettings.rbThumbnailGenerator2.Checked
        ThumbnailGeneratorMovieThumbnailerToolStripMenuItem.Checked = frmSettings.rbThumbnailGenerator3.Checked
    End Sub

    Private Sub ThumbnailGeneratorDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ThumbnailGeneratorDefaultToolStripMenuItem.Click
        frmSettings.rbThumbnailGenerator2.Checked = True
    End Sub

    Private Sub ThumbnailGeneratorMovieThumbnailerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ThumbnailGeneratorMovieThumbnailerToolStripMenuItem.Click
        frmSettings.rbThumbnailGenerator3.Checked = True
    End Sub

    Private Sub ChangelogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangelogToolStripMenuItem.Click
        frmUpdateInfo.doInitMe(1, Me)
    End Sub

    ''' <summary>
    ''' The forums page the About box links to.
    ''' </summary>
    Private Sub OnlineForumsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineForumsToolStripMenuItem.Click
        doLaunchHyperlink("https://www.mediavendor.example/forums/")
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click
        frmRegistration.ShowDialog(Me)
    End Sub

    Private Sub AboutEazyFlixPixToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutEazyFlixPixToolStripMenuItem.Click
        frmAbout.ShowDialog(Me)
    End Sub

#End Region

#Region "Context menus"

    ''' <summary>
    ''' The same menu serves the four trees. Tag keeps the name of the tree it opened on, which the
    ''' menu's handlers read; NodeSettingsToolStripMenuItem.Tag 1 asks the folder tree's page for the
    ''' node's command, 2 opens the tag settings.
    ''' </summary>
    Private Sub FolderPopUpMenu_Opening(sender As Object, e As CancelEventArgs) Handles FolderPopUpMenu.Opening
        If Not IsNothing(FolderPopUpMenu.SourceControl) Then FolderPopUpMenu.Tag = FolderPopUpMenu.SourceControl.Name
        If IsNothing(FolderPopUpMenu.Tag) Then e.Cancel = True : Exit Sub
        Dim isTagTree As Boolean = (FolderPopUpMenu.Tag = "wbTagsVids" Or FolderPopUpMenu.Tag = "wbTagsPics")
        ANYOfTheseTagsToolStripMenuItem.Visible = isTagTree
        ALLOfTheseSelectedTagsToolStripMenuItem.Visible = isTagTree
        FolderRefreshlMenuItem.Visible = Not isTagTree
        OpenFolderInExplorerToolStripMenuItem.Visible = Not isTagTree
        AddNewFolderCategoryToolStripMenuItem.Visible = Not isTagTree
        NodeSettingsToolStripMenuItem.Tag = If(isTagTree, 2, 1)
    End Sub

    Private Sub ANYOfTheseTagsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ANYOfTheseTagsToolStripMenuItem.Click
        doSetTagSearchJoin(True)
    End Sub

    Private Sub ALLOfTheseSelectedTagsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ALLOfTheseSelectedTagsToolStripMenuItem.Click
        doSetTagSearchJoin(False)
    End Sub

    ''' <summary>
    ''' The label in the tags header shows the join and switches it.
    ''' </summary>
    Private Sub lblTagSearchJoin_Click(sender As Object, e As EventArgs) Handles lblTagSearchJoinVids.Click, lblTagSearchJoinPics.Click
        doSetTagSearchJoin(Not ANYOfTheseTagsToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Checked tags are joined with OR (any) or AND (all); the searches read
    ''' ANYOfTheseTagsToolStripMenuItem.Checked. A search on checked tags is run again.
    ''' </summary>
    Private Sub doSetTagSearchJoin(ByVal anyTag As Boolean)
        ANYOfTheseTagsToolStripMenuItem.Checked = anyTag
        ALLOfTheseSelectedTagsToolStripMenuItem.Checked = Not anyTag
        lblTagSearchJoinVids.Text = If(anyTag, "ANY", "ALL")
        lblTagSearchJoinPics.Text = lblTagSearchJoinVids.Text
        Select Case mediaType
            Case mediaTypes.movies
                If rbVidTagsSearch.Checked AndAlso vidcheckedtags.Count > 0 Then performMediaSearch(False)
            Case mediaTypes.pictures
                If rbPicTagsSearch.Checked AndAlso piccheckedtags.Count > 0 Then performMediaSearch(False)
        End Select
    End Sub

    ''' <summary>
    ''' Copies the thumbnail of the first selected video; the cached file is rebuilt from the
    ''' thumbnail database when it is missing.
    ''' </summary>
    Private Sub CopyThumbnailToClipboardToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CopyThumbnailToClipboardToolStripMenuItem1.Click
        Try
            If videogrid_getSelectedGridRowsCount() > 0 Then
                Dim v As VideoSelectedParams = g_videoSelectedParams.Values(0)
                Dim thumb As String = g_VideoThumbnailTools.getVideoThumbnail(v.fullpath & v.filename, CStr(v.ID), True)
                If thumb.Trim.Length > 0 AndAlso File.Exists(thumb) Then
                    Clipboard.Clear()
                    CopyImageFileToClipboard(thumb)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Status strip: thumbnail size and page zoom"

    Private Sub tsThumbnailSizeDown_Click(sender As Object, e As EventArgs) Handles tsThumbnailSizeDown.Click
        doChangeThumbnailSize(-10)
    End Sub

    Private Sub tsThumbnailSizeUp_Click(sender As Object, e As EventArgs) Handles tsThumbnailSizeUp.Click
        doChangeThumbnailSize(10)
    End Sub

    ''' <summary>
    ''' Clicks add up in tmrChangeThumbnailSize.increment and the label shows the size at once; the
    ''' page is rebuilt once, when the clicks stop and the timer ticks.
    ''' </summary>
    Private Sub doChangeThumbnailSize(ByVal stepSize As Integer)
        tmrChangeThumbnailSize.Stop()
        Dim current As Integer = doGetWebpageDisplaySettings(g_webpageCurrentKey).thumbSize
        Dim newSize As Integer = current + tmrChangeThumbnailSize.increment + stepSize
        If newSize < 10 Then newSize = 10
        If newSize > 200 Then newSize = 200
        tmrChangeThumbnailSize.increment = newSize - current
        setThumbnailDisplayPercentage(newSize)
        tmrChangeThumbnailSize.Start()
    End Sub

    Private Sub tmrChangeThumbnailSize_Tick(sender As Object, e As EventArgs) Handles tmrChangeThumbnailSize.Tick
        tmrChangeThumbnailSize.Stop()
        Dim newSize As Integer = doGetWebpageDisplaySettings(g_webpageCurrentKey).thumbSize + tmrChangeThumbnailSize.increment
        tmrChangeThumbnailSize.increment = 0
        ' WebDisplayThumbsize_OnClick reads the size from the item text, as in the size menu.
        WebDisplayThumbsize_OnClick(New ToolStripMenuItem(newSize & "%"), EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The sizes of the display options (25, 50, 75, then 100 to 200 in steps of 10) and
    ''' "Custom...", above the label.
    ''' </summary>
    Private Sub tsThumbnailSizePercentage_Click(sender As Object, e As EventArgs) Handles tsThumbnailSizePercentage.Click
        Dim cms As New CustomizableContextMenuStrip
        cms.Appearance = AppearanceControl1
        cms.ShowImageMargin = False
        cms.ShowCheckMargin = True
        cms.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        Dim current As Integer = doGetWebpageDisplaySettings(g_webpageCurrentKey).thumbSize
        Dim sizes As New List(Of Integer) From {25, 50, 75}
        For i As Integer = 100 To 200 Step 10
            sizes.Add(i)
        Next
        Dim itm As ToolStripMenuItem
        For Each s As Integer In sizes
            itm = CType(cms.Items.Add(s & "%", Nothing, AddressOf WebDisplayThumbsize_OnClick), ToolStripMenuItem)
            itm.Checked = (s = current)
            itm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        Next
        itm = CType(cms.Items.Add("Custom...", Nothing, AddressOf WebDisplayThumbsize_OnClick), ToolStripMenuItem)
        itm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        cms.Show(StatusStrip1, New Point(tsThumbnailSizePercentage.Bounds.Left, 0), ToolStripDropDownDirection.AboveRight)
    End Sub

    Private Sub tsThumbnailSizePercentage_MouseHover(sender As Object, e As EventArgs) Handles tsThumbnailSizePercentage.MouseHover
        StatusStrip1.Cursor = Cursors.Hand
    End Sub

    Private Sub tsThumbnailSizePercentage_MouseLeave(sender As Object, e As EventArgs) Handles tsThumbnailSizePercentage.MouseLeave
        StatusStrip1.Cursor = Cursors.Default
    End Sub

    Private Sub tsGlobalWebZoomIn_Click(sender As Object, e As EventArgs) Handles tsGlobalWebZoomIn.Click
        doSetGlobalWebZoom(1)
    End Sub

    Private Sub tsGlobalWebZoomOut_Click(sender As Object, e As EventArgs) Handles tsGlobalWebZoomOut.Click
        doSetGlobalWebZoom(-1)
    End Sub

    ''' <summary>
    ''' One step of the page zoom of every program browser, in the steps of the zoom choices (25,
    ''' 50, 75, then 100 to 200 in steps of 10). The zoom is saved as "globalwebzoom".
    ''' </summary>
    Private Sub doSetGlobalWebZoom(ByVal direction As Integer)
        If gEZFP_NoZoom Then Exit Sub
        Dim z As Integer = EZFP_WEB_ZOOM
        If direction > 0 Then
            z = If(z < 100, (z \ 25 + 1) * 25, z + 10)
        Else
            z = If(z <= 100, ((z - 1) \ 25) * 25, z - 10)
        End If
        If z < 25 Then z = 25
        If z > 200 Then z = 200
        EZFP_WEB_ZOOM = z
        setConfigValueByParam("globalwebzoom", z, Nothing, False, False)
        ZoomLabelPercentage.Text = z & "%"
        For Each f As Form In Application.OpenForms
            setFormWebZoom(f)
        Next
    End Sub

#End Region

#Region "Panels and browsers"

    ''' <summary>
    ''' The title strip of the docked player: the video's name and, at the right end, the close box
    ''' that lblDockedMovieName_MouseUp acts on (hover state 1).
    ''' </summary>
    Private Sub lblDockedMovieName_Paint(sender As Object, e As PaintEventArgs) Handles lblDockedMovieName.Paint
        Try
            gradientFillControl(lblDockedMovieName, e.Graphics, False, g_programColors.cPageHdrBackcolor, 50)
            Dim fore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            Dim boxLeft As Integer = lblDockedMovieName.Width - EZFPCONTROL_WIDTH - 16 - 2
            Dim box As New Rectangle(boxLeft, 0, lblDockedMovieName.Width - boxLeft, Math.Min(EZFPCONTROL_WIDTH + 6, lblDockedMovieName.Height))
            If meDockedControlHover = 1 AndAlso bMouseTopDockedBorder Then
                Using b As New SolidBrush(ColorTranslator.FromHtml(EZFP_RED_HIGHLIGHT_COLOR))
                    e.Graphics.FillRectangle(b, box)
                End Using
            End If
            Dim c As Integer = Math.Max(3, EZFPCONTROL_WIDTH \ 4)
            Dim cx As Integer = box.Left + box.Width \ 2, cy As Integer = box.Top + box.Height \ 2
            Using p As New Pen(fore, 2)
                e.Graphics.DrawLine(p, cx - c, cy - c, cx + c, cy + c)
                e.Graphics.DrawLine(p, cx - c, cy + c, cx + c, cy - c)
            End Using
            Using f As New Font("Arial", 9, FontStyle.Bold), b As New SolidBrush(fore), sf As New StringFormat
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.EllipsisCharacter
                sf.FormatFlags = StringFormatFlags.NoWrap
                e.Graphics.DrawString(Path.GetFileName(EZFPGlobalMovieName), f, b, New RectangleF(6, 0, Math.Max(0, boxLeft - 12), lblDockedMovieName.Height), sf)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub wbTagsVids_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbTagsVids.DocumentCompleted
        attachWebBrowserMouseOverEvent(Me, wbTagsVids)
        doToggleTagPageBackground(2)
        doUnMaskDisplayForNavigate(wbTagsVids, pnlTagsVids, 0, False, True)
    End Sub

    Private Sub wbTagsPics_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbTagsPics.DocumentCompleted
        attachWebBrowserMouseOverEvent(Me, wbTagsPics)
        doToggleTagPageBackground(3)
        doUnMaskDisplayForNavigate(wbTagsPics, pnlTagsPics, 1, False, True)
    End Sub

#End Region

#Region "Timers"

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        showMemoryUsage()
    End Sub

    ''' <summary>
    ''' Starts the slideshow set up in g_slideshowParams on the next tick, after the caller has
    ''' returned.
    ''' </summary>
    Private Sub tmrSlideshow_Tick(sender As Object, e As EventArgs) Handles tmrSlideshow.Tick
        tmrSlideshow.Enabled = False
        doSlideshow()
    End Sub

#End Region

#Region "Background workers"

    ''' <summary>
    ''' Argument 1 waits for the converter page's message (or an error or captcha), 2 for the
    ''' download link. The page is read in ProgressChanged on the UI thread (codes 1 and 2; 21 checks
    ''' a conversion still running, which restarts the wait). The wait ends after
    ''' g_downloadVideoParams.timeout seconds; the argument goes back as the result, so the
    ''' completion goes on with the next step.
    ''' </summary>
    Private Sub bgwDownloadVideo_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwDownloadVideo.DoWork
        Dim stepNo As Integer = CInt(e.Argument)
        Dim started As Date = Now
        Do
            If bgwDownloadVideo.CancellationPending Then e.Cancel = True : Exit Sub
            bgwDownloadVideo.ReportProgress(stepNo)
            Threading.Thread.Sleep(500)
            With g_downloadVideoParams
                If .processcode <> 0 Then Exit Do
                If stepNo = 1 Then
                    If .msg.Trim.Length > 0 Or .errormsg.Trim.Length > 0 Then Exit Do
                Else
                    If .href.Trim.Length > 0 Or .errormsg.Trim.Length > 0 Then Exit Do
                End If
                If Now.Subtract(started).TotalSeconds > .timeout Then
                    If stepNo = 1 Then Exit Do
                    bgwDownloadVideo.ReportProgress(21)
                    Threading.Thread.Sleep(500)
                    If .processcode <> 0 Then Exit Do
                    started = Now
                End If
            End With
        Loop
        e.Result = stepNo
    End Sub

    ''' <summary>
    ''' Makes sure the cached thumbnails of the videos the playlist menu's preview shows (argument:
    ''' the playlist name) exist, rebuilt from the thumbnail database where missing.
    ''' </summary>
    Private Sub bgwPlaylistPreview_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwPlaylistPreview.DoWork
        Dim playlist As String = CStr(e.Argument)
        e.Result = playlist
        For Each v As movies In getVideosBySQLHelper("SELECT TOP (8) m.* FROM videoplaylists v INNER JOIN movies m ON v.videoid = m.id WHERE v.description = {0} ORDER BY v.position", playlist)
            If bgwPlaylistPreview.CancellationPending Then e.Cancel = True : Exit Sub
            g_VideoThumbnailTools.getVideoThumbnail(v.fullpath & v.filename, CStr(v.ID))
        Next
    End Sub

    Private Sub bgwPlaylistPreview_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwPlaylistPreview.RunWorkerCompleted
        If e.Cancelled OrElse Not IsNothing(e.Error) Then Exit Sub
        doShowPlaylistPreview(CStr(e.Result))
    End Sub

    ''' <summary>
    ''' Makes sure the cached thumbnail of the video whose clips page is shown (argument: its ID)
    ''' exists; the result is the ID when the thumbnail had to be made, else -1.
    ''' </summary>
    Private Sub bgwVideoClips_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwVideoClips.DoWork
        Dim id As Integer = CInt(e.Argument)
        e.Result = -1
        For Each v As movies In getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", id)
            If bgwVideoClips.CancellationPending Then e.Cancel = True : Exit Sub
            If File.Exists(g_VideoThumbnailTools.getVideoThumbnailNameById(v.fullpath & v.filename, CStr(v.ID))) Then Exit Sub
            If File.Exists(g_VideoThumbnailTools.getVideoThumbnail(v.fullpath & v.filename, CStr(v.ID), True)) Then e.Result = id
        Next
    End Sub

    Private Sub bgwVideoClips_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwVideoClips.RunWorkerCompleted
        If e.Cancelled OrElse Not IsNothing(e.Error) Then Exit Sub
        If bShowingVideoClips AndAlso g_VideoClipvideoProps.ID = CInt(e.Result) Then updateBookmarkPlaylistDisplay()
    End Sub

    ''' <summary>
    ''' Checks the picture files of a slideshow (argument: their full names) and returns the ones
    ''' that can be shown, so missing files are known before the slideshow reaches them.
    ''' </summary>
    Private Sub bgwSlideshowPreview_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwSlideshowPreview.DoWork
        Dim found As New List(Of String)
        For Each f As String In CType(e.Argument, IEnumerable(Of String))
            If bgwSlideshowPreview.CancellationPending Then e.Cancel = True : Exit Sub
            If File.Exists(f) Then found.Add(f)
        Next
        e.Result = found
    End Sub

    Private Sub bgwSlideshowPreview_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwSlideshowPreview.RunWorkerCompleted
        If e.Cancelled OrElse Not IsNothing(e.Error) Then Exit Sub
        Dim found As List(Of String) = CType(e.Result, List(Of String))
        displayStatus("Slideshow: " & Format(found.Count, "###,###,##0") & " image" & If(found.Count = 1, "", "s"), True, -1, False)
    End Sub

#End Region

End Class
