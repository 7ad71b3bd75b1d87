' Handles video bookmarks (clips) and their thumbnails on the main form: showing a clip's
' thumbnail, pushing a new movie thumbnail into the embedded web pages, editing or deleting clips,
' and importing tags and ratings from file metadata. Most clip actions index g_ezfpVideoObject
' with selectedVideoClipKey, and bShowingVideoClips or bShowingPlaylist decide which page or
' removal path applies. Thumbnail changes reach the pages as jQuery script strings run through
' execJSScript, not by rebuilding the page. A clip edit updates the in-memory object first, then
' the database, then regenerates the clips or playlist page. The picture region holds header
' painting helpers and setters that record the current folder, category and tag positions.
Imports System.Data.Entity
Imports System.Data.SqlServerCe
Imports System.ComponentModel
Imports SharpCompress
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Security.Claims
Imports AxWMPLib
Imports Imazen.WebP
Imports System.Text.RegularExpressions
Imports MadMilkman.Ini
Imports Microsoft.WindowsAPICodePack.Taskbar

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen
    ''' <summary>Filled by doPopulateMetaDataNFOImportParams.</summary>
    Public g_ezfpMetaDataImportParams As New ezfpMetaDataImportParams



#Region "Variables"

#End Region
#Region "Bookmarks"
    ''' <summary>
    ''' A negative selectedVideoClipKey means nothing is selected and nothing happens. On the clips
    ''' page, or when the selected entry is already a clip, the thumbnail is shown in mode 1. For a
    ''' full video, its clips are loaded first through populateVideoClipObject from its id, checksum
    ''' and the two splitFileAndPath parts of its name, and then mode 0 is used.
    ''' </summary>
    Public Sub doShowVideoClipThumbnail()

        If (selectedVideoClipKey >= 0) Then
            If (bShowingVideoClips) Then
                showVideoThumbnail(1)
            Else
                If (g_ezfpVideoObject(selectedVideoClipKey).isclip = True) Then
                    showVideoThumbnail(1)
                Else
                    Dim videoID = g_ezfpVideoObject(selectedVideoClipKey).videoid
                    Dim checksum = g_ezfpVideoObject(selectedVideoClipKey).checksum
                    populateVideoClipObject(videoID, checksum, splitFileAndPath(g_ezfpVideoObject(selectedVideoClipKey).videoname, True), splitFileAndPath(g_ezfpVideoObject(selectedVideoClipKey).videoname, False))
                    showVideoThumbnail(0)
                End If
            End If
        End If

    End Sub
    Private Sub ShowFullscreenThumbnailToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ShowFullscreenThumbnailToolStripMenuItem1.Click
        doShowVideoClipThumbnail()
    End Sub
    Public Sub customizeVideoPlaylists()
        frmEZFPEditSettings.initMe(ezfpWinType.changeDefaultVideoPlaylistIcons, "")
    End Sub

    ''' <summary>
    ''' thumbname is ByRef, so the caller sees the replaced value (cache path and getRandomURI
    ''' result). Zero width or height falls back to the settings text boxes. thumbSize is a percent:
    ''' 75 gives scale 0.75, so a 320x180 thumbnail is shown at 240x135.
    ''' </summary>
    Public Sub doUpdateMovieThumbnailOnPage(ByRef thumbname As String, ByVal movieID As Integer, Optional ByVal inWidth As Integer = 0,
                                  Optional ByVal inHeight As Integer = 0, Optional ByVal updateVCache As Boolean = False, Optional bypassScrollIntoView As Boolean = False)
        Dim jsScript As String = ""
        Dim thumbScale As Double = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos).thumbSize / 100
        Dim movieThumbWidth As Integer = IIf(inWidth > 0, inWidth, frmSettings.txtVidThumbWidth.Text)
        Dim movieThumbHeight As Integer = IIf(inHeight > 0, inHeight, frmSettings.txtVidThumbHeight.Text)

        ' The none and placeholder markers are passed to the page unchanged and never resized.
        If Not thumbname.Equals(EZFP_THUMBNAIL_NONE) And Not thumbname.Equals(EZFP_THUMBNAIL_PLACEHOLDER) Then

            ' Any old vcache copy is always deleted. A new scaled copy is written, and used as
            ' thumbname, only when the scale is below 1. At 100% or more the original file is
            ' used.
            If updateVCache Then
                Dim vcacheFile As String = ezfpCacheFolder + "\vcache\" + CStr(movieID) + ".jpg"
                If System.IO.File.Exists(vcacheFile) Then
                    System.IO.File.Delete(vcacheFile)
                End If
                If thumbScale < 1 Then
                    ResizeImage(thumbname, vcacheFile, 0, False, movieThumbWidth, movieThumbHeight, 0, False, 0, 0, False, Nothing, CInt(movieThumbWidth * thumbScale), CInt(movieThumbHeight * thumbScale), False, False, True, False, -1, False, False)
                    thumbname = vcacheFile
                End If
            End If


            thumbname = getRandomURI(thumbname)
        End If

        ' [IMAGEID] stays a placeholder so the same script can target '#id_img' on the main page
        ' here and '#id_vidimg' on the clips page later. Each image fades out, swaps its src, then
        ' fades back in. data-original-src is updated too, so it keeps matching the new src.
        jsScript = jsScript + "if($([IMAGEID]).length != 0){$([IMAGEID]).fadeOut(500, function() {$([IMAGEID]).attr(""src"",""" + thumbname + """);$([IMAGEID]).fadeIn(500);});} "
        jsScript = jsScript + "if($('#g" + CStr(movieID) + "_img').length != 0){$('#g" + CStr(movieID) + "_img').fadeOut(500, function() {$('#g" + CStr(movieID) + "_img').attr(""src"",""" + thumbname + """);$('#g" + CStr(movieID) + "_img').fadeIn(500);});} "
        jsScript = jsScript + "if($([IMAGEID]).length != 0){$([IMAGEID]).attr(""data-original-src"", """ + thumbname + """);} "
        jsScript = jsScript + "$([IMAGEID]).width(" + CStr(CInt(movieThumbWidth * thumbScale)) + "); "
        jsScript = jsScript + "$([IMAGEID]).height(" + CStr(CInt(movieThumbHeight * thumbScale)) + ");"
        execJSScript(WebBrowser1, jsScript.Replace("[IMAGEID]", "'#" + CStr(movieID) + "_img'"), False)
        ' Saves the image script before jsScript is reused for the container resize below.
        Dim imageScript As String = jsScript

        ' A height equal to or above the width counts as portrait. The container width is then the
        ' scaled maximum height plus 5, for example 180 * 0.75 + 5 = 140. Otherwise it is the
        ' scaled maximum width, for example 320 * 0.75 = 240. data-x records the portrait flag and
        ' data-y the pixel width. The isotope reLayout call reflows the grid after the size
        ' change.
        If Not g_videoDisplayObject.chkBypassPortraitVideoThumbnails Then
            Dim maxthmwidth As Integer = g_videoDisplayObject.thumbWidth
            Dim maxthmheight As Integer = g_videoDisplayObject.thumbHeight
            Dim thmWidth As Integer
            Dim forcedPortrait As Boolean = False
            If movieThumbHeight >= movieThumbWidth Then
                thmWidth = CInt(maxthmheight * thumbScale) + 5
                forcedPortrait = True
            Else
                thmWidth = maxthmwidth * thumbScale
            End If
            jsScript = "$('#ezfpvideo-" + CStr(movieID) + "-container').width(" + CStr(thmWidth) + "); "
            jsScript = jsScript + "$('#ezfpvideo-" + CStr(movieID) + "-container').attr('data-x', " + If(forcedPortrait, "'1'", "'0'") + "); "
            jsScript = jsScript + "$('#ezfpvideo-" + CStr(movieID) + "-container').attr('data-y', '" + CStr(thmWidth) + "px'); "
            jsScript = jsScript + "$('#" + CStr(movieID) + "_mn').width(" + CStr(thmWidth) + "); "
            jsScript = jsScript + "$('#container').isotope('reLayout');"
            execJSScript(WebBrowser1, jsScript, False)
        End If

        ' The clips page lives in WebBrowser3, so it gets the saved image script with its own
        ' element id.
        If bShowingVideoClips Then
            execJSScript(WebBrowser3, imageScript.Replace("[IMAGEID]", "'#" + CStr(movieID) + "_vidimg'"), False)
        End If

        ' Scrolls only when the row is off screen. The script's own try/catch ignores a missing
        ' element.
        If Not bypassScrollIntoView Then
            execJSScript(WebBrowser1, "try{var pElement = document.getElementById(""" + CStr(movieID) + "_mvtable""); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" + CStr(movieID) + "_target', 100);}}catch(e){}", False)
        End If
    End Sub

    ''' <summary>
    ''' The tip shows once. An empty "nevershowthistip7" value means it has not been shown, and "X"
    ''' is stored afterwards. The tip wording depends on whether rbMoviePlayerWMP was already
    ''' chosen.
    ''' </summary>
    Private Sub UseEZFPPlayerToTakeAScreenshotToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseEZFPPlayerToTakeAScreenshotToolStripMenuItem.Click
        If (getConfigValueByParam("nevershowthistip7") = "") Then
            If Not frmSettings.rbMoviePlayerWMP.Checked Then
                frmEZFPMessageBox.showEZFPMsgBox("The program will now switch to the EazyFlixPix player. You'll need to switch back to your external media player once you're done." & vbCrLf & vbCrLf &
                                             "Use the EazyFlixPix media player to capture a screenshot and set it as the video thumbnail." & vbCrLf & vbCrLf &
                                             "Pause the video at the desired point and use the capture button to set that image as the video thumbnail.", MsgBoxStyle.Information)
            Else
                frmEZFPMessageBox.showEZFPMsgBox("Use the EazyFlixPix media player to capture a screenshot and set it as the video thumbnail." & vbCrLf & vbCrLf &
                                           "Pause the video at the desired point and use the capture button to set that image as the video thumbnail.", MsgBoxStyle.Information)
            End If
            setConfigValueByParam("nevershowthistip7", "X")
        End If
        ' Forces rbMoviePlayerWMP so doPlayVideo opens the embedded player. bLaunchBookmarkPlayer
        ' is True only for the duration of that call.
        If Not frmSettings.rbMoviePlayerWMP.Checked Then
            frmSettings.rbMoviePlayerWMP.Checked = True
        End If
        bLaunchBookmarkPlayer = True
        doPlayVideo(, , , True)
        frmEmbeddedWMP.BringToFront()
        frmEmbeddedWMP.Focus()
        bLaunchBookmarkPlayer = False
    End Sub
    Private Sub RemakeThumbnailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemakeThumbnailToolStripMenuItem.Click
        remakeBookmarkThumb()
    End Sub
    Private Sub RemakeForAllVideosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemakeForAllVideosToolStripMenuItem.Click
        ' Selects every grid row first, so remakeVideoThumbnailsFromList covers all videos. The
        ' single-video item below uses the current selection.
        videogrid_doSelectAllGridRows()
        remakeVideoThumbnailsFromList()
    End Sub

    Private Sub RemakeForThisVideoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemakeForThisVideoToolStripMenuItem.Click
        remakeVideoThumbnailsFromList()
    End Sub
    ''' <summary>
    ''' The prompt count comes from the grid selection, but the loop walks g_videoSelectedParams.
    ''' Any answer except No proceeds. For each video, tags and title from the metadata are split on
    ''' ';', normalised with formatTag, de-duplicated, and merged into the video's existing
    ''' keywords. The rating is set even when no tags were found.
    ''' </summary>
    Public Sub refreshMovieMetadata()

        Dim allTags As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim assignedTags As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim extendedInfo As contentMetaData
        Dim totalMovieInfo As videoSelectedParams
        Dim tmpString As String
        Dim mediaType As mediaTypes

        If (frmMediaInfo.Visible) Then frmMediaInfo.Close()

        Dim movieID As String = ""
        If (videogrid_getSelectedGridRowsCount() > 0) Then
            Dim tmpMsgResult = frmEZFPMessageBox.showEZFPMsgBox("Import tags from metadata for all " & CInt(videogrid_getSelectedGridRowsCount()) & " selected video(s)?",
                                                                MsgBoxStyle.Question, MsgBoxStyle.YesNo)
            Select Case tmpMsgResult
                Case MsgBoxResult.No

                Case Else
                    For i = 0 To g_videoSelectedParams.Count - 1
                        totalMovieInfo = g_videoSelectedParams(g_videoSelectedParams.Keys(i))
                        ' Both dictionaries are cleared for each video, so one file's tags never
                        ' carry over to the next.
                        assignedTags.Clear()
                        mediaType = mediaTypes.movie

                        allTags.Clear()
                        extendedInfo = New contentMetaData
                        ' The key used for metadata, keywords and rating is the full path joined
                        ' directly to the file name.
                        movieID = totalMovieInfo.fullpath & totalMovieInfo.filename
                        Call showCursor(1)

                        displayStatus("Importing tags for '" & movieID & "'...")
                        extendedInfo = getMetadatainfo(movieID, mediaType, g_ezfpMetaDataImportParams.txtMetadata, True)
                        If Trim(extendedInfo.tags) <> "" Then
                            For Each item As Object In Split(extendedInfo.tags, ";")
                                tmpString = formatTag(item.ToString)
                                If Not allTags.ContainsKey(tmpString) Then
                                    allTags.Add(tmpString, tmpString)
                                End If
                            Next
                        End If
                        If Trim(extendedInfo.Title) <> "" Then
                            For Each item As Object In Split(extendedInfo.Title, ";")
                                tmpString = formatTag(item.ToString)
                                If Not allTags.ContainsKey(tmpString) Then
                                    allTags.Add(tmpString, tmpString)
                                End If
                            Next
                        End If
                        If allTags.Count > 0 Then
                            Call loadAssignedKeywords(movieID, assignedTags, , , mediaType)
                            For Each item In allTags
                                ' Keys are lower-cased with the invariant culture, so "Beach" and
                                ' "beach" collapse into one entry. An existing assignment wins
                                ' over an imported one.
                                If Not assignedTags.ContainsKey(item.Key.ToLower(CultureInfo.InvariantCulture)) Then
                                    Call assignedTags.Add(item.Key.ToLower(CultureInfo.InvariantCulture), item.Value)
                                End If
                            Next
                            Call updateKeywordContent(movieID, assignedTags, mediaType)
                        End If
                        'update rating
                        Call setVidRating(extendedInfo.rating, movieID)
                    Next
                    ' The busy cursor is set inside the loop but reset only once, after all videos
                    ' are done.
                    Call showCursor(0)
                    displayStatus()
                    assignedTags.Clear()
                    frmEZFPMessageBox.showEZFPMsgBox("Import complete!", MsgBoxStyle.Information)
            End Select


        End If
    End Sub

    Private Sub DeleteFromToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFromToolStripMenuItem.Click
        doRemoveVideoClip()
    End Sub
    ''' <summary>
    ''' In playlist mode, the entry is taken off the playlist rather than deleting the bookmark
    ''' itself.
    ''' </summary>
    Public Sub doRemoveVideoClip()
        If (selectedVideoClipKey > -1) Then
            If (bShowingPlaylist) Then
                deleteFromPlaylist()
            Else
                deleteBookmark()
            End If
            updateStatusStrip(0)
        End If
    End Sub
    ''' <summary>
    ''' The original start and end times are captured before the dialog, so a changed start can be
    ''' detected afterwards. Keyboard shortcuts are suspended while the dialog is open. An empty
    ''' clip name from the dialog means nothing is saved.
    ''' </summary>
    Public Sub doEditVideoClip()
        'perform tasks for editing the video clip
        If selectedVideoClipKey > -1 Then
            Try
                Dim frmResult As String = ""

                Dim clipID As Integer = g_ezfpVideoObject(selectedVideoClipKey).clipid
                Dim clipName As String = g_ezfpVideoObject(selectedVideoClipKey).clipname
                Dim starttime As Integer = g_ezfpVideoObject(selectedVideoClipKey).starttime
                Dim endtime As Integer = g_ezfpVideoObject(selectedVideoClipKey).endtime
                g_bypassKeyboardShortcuts = True
                frmClipCreator.setClipCreatorInfo("Edit clip details", clipName, CStr(starttime), CStr(endtime), "Update clip", 1)
                frmClipCreator.StartPosition = FormStartPosition.CenterScreen
                frmClipCreator.ShowDialog(Me)
                frmResult = frmClipCreator.ClipName

                If frmResult.Trim.Length > 0 Then
                    'save video clip name
                    displayStatus("Updating clip...")
                    ' Quotes are stripped, then the name is trimmed and cut to at most 255
                    ' characters.
                    frmResult = frmResult.Replace("'", "")
                    frmResult = frmResult.Replace("""", "")
                    frmResult = Mid(frmResult.Trim, 1, 255)
                    'updates to the video clip list in memory and in database
                    Dim newVideoInfo As New ezfpVideoObject
                    newVideoInfo.isclip = True
                    newVideoInfo.videoid = g_ezfpVideoObject(selectedVideoClipKey).videoid
                    newVideoInfo.videoname = g_ezfpVideoObject(selectedVideoClipKey).videoname
                    newVideoInfo.checksum = g_ezfpVideoObject(selectedVideoClipKey).checksum
                    newVideoInfo.clipid = g_ezfpVideoObject(selectedVideoClipKey).clipid
                    newVideoInfo.clipname = frmResult
                    newVideoInfo.starttime = convertDurationToSeconds(frmClipCreator.ClipStartTime)
                    newVideoInfo.endtime = convertDurationToSeconds(frmClipCreator.ClipEndTime)
                    g_ezfpVideoObject(selectedVideoClipKey) = newVideoInfo

                    ' The values are passed separately to ExecSQL and fill the {0}-{3}
                    ' placeholders.
                    ExecSQL("UPDATE videoclips SET description = {0}, starttime = {1}, endtime = {2} WHERE ID = {3}", frmResult, g_ezfpVideoObject(selectedVideoClipKey).starttime, g_ezfpVideoObject(selectedVideoClipKey).endtime, clipID)

                    ' Only a changed start time triggers a thumbnail remake. A change to the end
                    ' time alone does not.
                    If g_ezfpVideoObject(selectedVideoClipKey).starttime <> starttime Then
                        Call doRemakeVideoClipThumbnail(g_ezfpVideoObject(selectedVideoClipKey))
                    End If
                    displayStatus("Updating clip...")

                    ' Keeps the open player's clips-only list in step with the new times.
                    If frmEmbeddedWMP.Visible AndAlso frmEmbeddedWMP.chkPlayClipsOnly.Checked Then
                        frmEmbeddedWMP.doUpdatePlayClipsOnlyObject(newVideoInfo.videoid, newVideoInfo.clipid, newVideoInfo.starttime, newVideoInfo.endtime)
                    End If
                    ' The page that listed the clip is regenerated so the new name and times
                    ' appear.
                    If bShowingVideoClips Then
                        doGenerateVideoClipsPage()
                    Else
                        doGenerateVideoPlaylistPage(currentplaylist, 1)
                    End If
                End If
                displayStatus()
                g_bypassKeyboardShortcuts = False
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub RenameBookmarkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameBookmarkToolStripMenuItem.Click
        doEditVideoClip()
    End Sub
    Private Sub ScanFoldersForNewMoviesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanFoldersForNewMoviesToolStripMenuItem.Click
        doScanFoldersRefreshMovies()
    End Sub
    ''' <summary>
    ''' Always asks refreshNewMovies for a scan (True). inVideoPaths is Nothing when the scan starts
    ''' from the menu.
    ''' </summary>
    Public Sub doScanFoldersRefreshMovies(Optional bypassUserPrompt As Boolean = False, Optional inVideoPaths As Collection = Nothing)
        refreshNewMovies(True, inVideoPaths)
    End Sub

#End Region

#Region "Pictures"


    Private Sub CutImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutImageToolStripMenuItem.Click
        handlePictureContextMenu(PICTUREMENUITEMS.cutPicture)
    End Sub
    Private Sub CopyPictureToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyPictureToClipboardToolStripMenuItem.Click
        handlePictureContextMenu(PICTUREMENUITEMS.copyPictureToClipboard)
    End Sub
    ''' <summary>
    ''' Places the toolbar 2 px from the form's right edge, for example a form 1200 wide with a 300
    ''' wide toolbar gives Left 898.
    ''' </summary>
    Public Sub repositionHeaderControls(Optional refreshPanel As Boolean = False)
        doRecalcezfpStatusDisplayParamsCoords()
        ToolBarStrip2.Left = Me.Width - ToolBarStrip2.Width - 2
        If refreshPanel Then pnlTopBorder.Refresh()
    End Sub
    Private Sub ShowPicturesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowPicturesToolStripMenuItem.Click
        toggleMainPanel(False)
    End Sub

    Private Sub OptionsMouseEnter(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub OptionsMouseLeave(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Tag 1 marks the control as hovered for ZoomPaint, and Invalidate forces that repaint. The
    ''' leave handler sets it back to 0.
    ''' </summary>
    Private Sub OptionsMouseEnterColor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
        sender.tag = 1
        sender.Invalidate()
    End Sub
    Private Sub OptionsMouseLeaveColor(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
        sender.tag = 0
        sender.Invalidate()
    End Sub
    ''' <summary>
    ''' The background uses the header colour, whose stored hex string needs a "#" prefix, or a
    ''' highlight from calcHighlightBorder with amount 40 while the tag is 1. The sender's text is
    ''' drawn centred in 9 pt Arial using the header fore colour. Each brush is disposed after
    ''' drawing.
    ''' </summary>
    Private Sub ZoomPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim rect As New Rectangle(0, 0, sender.Width, sender.Height)
        Dim brush As SolidBrush
        If sender.tag <> 1 Then
            brush = New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor))
        Else
            brush = New SolidBrush(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
        End If
        Try
            e.Graphics.FillRectangle(brush, rect)
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try

        Using font As New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point)
            Using fillFormat As New StringFormat()
                fillFormat.Alignment = StringAlignment.Center
                fillFormat.LineAlignment = StringAlignment.Center

                Using foreBrush = New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                    e.Graphics.DrawString(sender.text, font, foreBrush, rect, fillFormat)
                End Using
            End Using
        End Using
    End Sub
    Private Sub ShowPictureInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowPictureInfoToolStripMenuItem.Click
        handlePictureContextMenu(PICTUREMENUITEMS.showImageInfo)
    End Sub
    ''' <summary>
    ''' These setters only store the current folder, tag position and category values in form fields
    ''' for code elsewhere to read.
    ''' </summary>
    Public Sub setCurrentFolderID(fid As String)
        currentPictureFolderID = fid
    End Sub
    Public Sub setCurrentImageTagPosition(pos As Integer)
        currentImageTagPosition = pos
    End Sub
    Public Sub setCurrentVideoTagPosition(pos As Integer)
        currentVideoTagPosition = pos
    End Sub
    Public Sub setCurrentVideoFolderID(fid As String)
        currentVideoFolderID = fid
    End Sub
    Public Sub setCurrentVideoCategory(category As String, id As Integer)
        currentVideoCategory = category
        currentVideoCategoryID = id
    End Sub
    Public Sub setCurrentCategory(category As String, id As Integer)
        currentPictureCategory = category
        currentPictureCategoryID = id
    End Sub

#End Region




End Class
