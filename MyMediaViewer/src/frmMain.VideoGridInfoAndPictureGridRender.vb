' Produces the HTML fragments and cached text that the main form's video and picture grids
' display, and handles the menu commands that export video lists to .m3u files. The video
' functions read a row's videoProps from g_videoGridRows and return a cached field unless it holds
' "U". Otherwise they build the value from loaded keywords, bookmarks or playlist lookups and
' write the row back through doUpdateVideoDataCollection. The picture renderer builds markup for
' one column of one tblPictures entry and can create a missing thumbnail on the spot. It leaves a
' spacer image instead when the low-quality thumbnail workers (checked by the generator-status
' functions) are busy.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Local Variables"

#End Region

#Region "Media Collection Generation"

    ''' <summary>
    ''' Returns the bookmark preview markup for a video row, served from the row's cached videoclips
    ''' unless it is "U" or recalc is set. When bypassThumbnailGeneration is True, nothing is built
    ''' or cached and the result is "". A non-numeric rbookmarks makes CInt throw, which the empty
    ''' Catch turns into an empty result.
    ''' </summary>
    Public Function videogrid_doGetVideoClips(ByVal vpath As String, ByVal vname As String, ByVal vchecksum As String, ByVal vid As String, ByVal vidx As Integer, ByVal rbookmarks As String, Optional ByVal recalc As Boolean = False, Optional ByVal bypassThumbnailGeneration As Boolean = False) As String
        Dim ret As String = ""
        Dim bmodified As Boolean = False
        Try
            If Not recalc Then
                If g_videoGridRows.ContainsKey(vidx) Then
                    Dim aVideo = g_videoGridRows(vidx)
                    If aVideo.videoclips <> "U" Then
                        Return aVideo.videoclips
                    End If
                End If
            End If
            ' Previews are only built when rbookmarks converts to 1. Any other value leaves ret
            ' empty, and that empty string is still cached below, so later calls return it without
            ' rebuilding.
            If CInt(rbookmarks) = 1 And Not bypassThumbnailGeneration Then

                ret = getBookmarkPreviewImgs(CInt(vid))

            End If

            ' Writing ret back replaces "U" in the row, so the next non-recalc call returns at the
            ' earlier cache check.
            If Not bypassThumbnailGeneration Then
                If g_videoGridRows.ContainsKey(vidx) Then
                    Dim aVideo = g_videoGridRows(vidx)
                    aVideo.videoclips = ret
                    doUpdateVideoDataCollection(aVideo, vidx)
                End If
            End If
        Catch ex As Exception

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Returns the playlist description for a video, cached in the row's playlists field with "U"
    ''' meaning not yet loaded. Pass vidx = -1 to have the row found by ID. If no row index can be
    ''' found, the result is "".
    ''' </summary>
    Public Function doGetVideoPlaylists(ByVal vid As String, ByVal vidx As Integer,
        Optional ByVal forceRefresh As Boolean = False) As String


        ' Starts with a fresh object marked "U", so a valid index whose row is missing from
        ' g_videoGridRows still gets a lookup. That result is returned but not cached.
        Dim aVideo As videoProps = New videoProps
        aVideo.playlists = "U"

        If vidx = -1 Then
            ' Passing True here is the by-ID lookup; a result of -1 sends control to the Else
            ' branch, which returns "".
            vidx = videogrid_getIndexById(CInt(vid), True)
        End If

        If vidx <> -1 Then
            If g_videoGridRows.ContainsKey(vidx) Then
                aVideo = g_videoGridRows(vidx)
            End If

            ' forceRefresh resets the marker so the description is reloaded even if it was cached.
            If forceRefresh Then
                aVideo.playlists = "U"
            End If

            If aVideo.playlists = "U" Then
                aVideo.playlists =
                    doGetPlaylistDescriptionByID(CInt(vid), mediaTypes.movie)
            End If

            ' Only rows already in the collection are written back, so the lookup result becomes
            ' that row's cache.
            If g_videoGridRows.ContainsKey(vidx) Then
                aVideo.playlists = aVideo.playlists
                doUpdateVideoDataCollection(aVideo, vidx)

            End If

        Else
            aVideo.playlists = ""
        End If


        Return aVideo.playlists
    End Function

    ''' <summary>
    ''' Fills mtags and mcast (ByRef) with tag and cast markup for a clip, whose keywords are stored
    ''' under the clip content prefix plus its name. Both outputs are left untouched when the clip
    ''' has no keywords.
    ''' </summary>
    Public Sub doGetVideoClipTagInfo(ByVal clipname As String, ByVal clipid As String, ByRef mtags As String, ByRef mcast As String, Optional playlistid As Integer = -1)

        Dim tags = New Dictionary(Of String, String)
        Dim rawtags As String = ""
        Dim oriContentID As String = EZFP_CONTENT_CLIP & clipname

        loadAssignedKeywords(oriContentID, tags, Nothing, Nothing, 15, False, True, clipid, False)

        If tags.Count > 0 Then
            ' While a playlist is shown, the markup is keyed by playlistid rather than clipid. The
            ' second call differs only in passing True in the same argument position where
            ' doGetVideoCastInfo passes True.
            doBuildMediaTags(If(bShowingPlaylist, playlistid, clipid), tags, mtags, rawtags,
                             Nothing, 1, Nothing, 2, False, "")
            doBuildMediaTags(If(bShowingPlaylist, playlistid, clipid), tags, mcast, rawtags,
                          Nothing, 1, True, 2, False, "")
        End If

        tags.Clear()
    End Sub

    ''' <summary>
    ''' Returns a video's cast markup, cached in the row's cast field with "U" meaning not yet
    ''' built. When typ is 1 the bare markup is returned; any other typ wraps it in a div whose id
    ''' is "g" plus vid plus "_cast", e.g. "g42_cast".
    ''' </summary>
    Public Function doGetVideoCastInfo(ByVal vpath As String, ByVal vname As String, ByVal vid As String, ByVal vidx As Integer, ByVal typ As Integer, Optional ByVal highlightmovie As Boolean = False) As String


        Dim tags = New Dictionary(Of String, String)
        Dim retCAST As String = ""
        Dim rawcast As String = ""
        Dim cast_div = "<div class='advanced_tags scrolltheme ezfp-tag-gdetails' id='g" & vid & "_cast'>"
        Dim aVideo As videoProps

        If g_videoGridRows.ContainsKey(vidx) Then
            aVideo = g_videoGridRows(vidx)
            If aVideo.cast <> "U" Then
                Select Case typ
                    Case 1
                        Return aVideo.cast
                    Case Else
                        Return cast_div & aVideo.cast & "</div>"
                End Select
            End If
        End If

        ' Keywords are stored under the full path joined to the file name, so vpath is expected to
        ' end with its separator.
        Dim oriContentID As String = vpath & vname

        loadAssignedKeywords(oriContentID, tags, Nothing, Nothing, 2, False, True, vid, False)

        If tags.Count > 0 Then
            doBuildMediaTags(vid, tags, retCAST, rawcast, highlightmovie, Nothing, True, 2, False, "")
        End If

        ' An empty result is cached as "" rather than "U", so a video with no cast is not reloaded
        ' on later calls.
        tags.Clear()

        If g_videoGridRows.ContainsKey(vidx) Then
            aVideo = g_videoGridRows(vidx)
            aVideo.cast = retCAST
            aVideo.rawcast = rawcast
            doUpdateVideoDataCollection(aVideo, vidx)
        End If

        Select Case typ
            Case 1
                Return retCAST
            Case Else
                Return cast_div & retCAST & "</div>"
        End Select


    End Function

    ''' <summary>
    ''' Mirrors doGetVideoCastInfo for tags. The row's tags and rawtags fields are the cache, the
    ''' wrapper id ends in "_tags", and bypassDelete is forwarded to doBuildMediaTags.
    ''' </summary>
    Public Function doGetVideoTagInfo(ByVal vpath As String, ByVal vname As String, ByVal vid As String, ByVal vidx As Integer, ByVal typ As Integer, Optional ByVal highlightmovie As Boolean = False, Optional ByVal bypassDelete As Boolean = False) As String


        Dim tags = New Dictionary(Of String, String)
        Dim retTags As String = ""
        Dim rawtags As String = ""
        Dim tag_div = "<div class='advanced_tags scrolltheme ezfp-tag-gdetails' id='g" & vid & "_tags'>"
        Dim aVideo As videoProps

        If g_videoGridRows.ContainsKey(vidx) Then
            aVideo = g_videoGridRows(vidx)
            If aVideo.tags <> "U" Then
                Select Case typ
                    Case 1
                        Return aVideo.tags
                    Case Else
                        Return tag_div & aVideo.tags & "</div>"
                End Select
            End If
        End If

        Dim oriContentID As String = vpath & vname

        loadAssignedKeywords(oriContentID, tags, Nothing, Nothing, 2, False, True, vid, False)

        If tags.Count > 0 Then
            doBuildMediaTags(vid, tags, retTags, rawtags, highlightmovie, Nothing, Nothing, 2, bypassDelete, "")
        End If

        tags.Clear()

        If g_videoGridRows.ContainsKey(vidx) Then
            aVideo = g_videoGridRows(vidx)
            aVideo.tags = retTags
            aVideo.rawtags = rawtags
            doUpdateVideoDataCollection(aVideo, vidx)
        End If

        Select Case typ
            Case 1
                Return retTags
            Case Else
                Return tag_div & retTags & "</div>"
        End Select


    End Function

#End Region

#Region "Playlist Menu Options"

    ''' <summary>
    ''' Writes the full paths of the selected videos to a chosen .m3u file, one line per selected
    ''' item, with no header lines.
    ''' </summary>
    Private Sub SaveTom3uToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveTom3uToolStripMenuItem.Click

        ' An expired state diverts to expired_function, and nothing is exported.
        If g_isExpired Then
            expired_function()
            Exit Sub
        End If

        If Not ensureMediaIsSelected(False) Then
            Exit Sub
        End If

        ' Keyboard shortcuts are suspended while the dialog and export run and are restored at the
        ' end of the handler.
        g_bypassKeyboardShortcuts = True

        With SaveFileDialog1
            .FileName = ""
            .Filter = "M3U files|*.m3u"
            .Title = "Save video list as .m3u"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                If .FileName = "" Then
                    'do nothing
                Else

                    ' Any existing file at the chosen path is removed first, because each selected
                    ' item is then written by its own QuickWriteFile call with True as the third
                    ' argument.
                    KillFiles(.FileName, False)
                    DoEvents(False)

                    displayStatus("Creating " & .FileName & "...", False, -1, False)

                    showCursor(1)

                    Dim tid As Integer

                    For i = 0 To g_videoSelectedParams.Count - 1
                        ' The keys of g_videoSelectedParams are used as row indexes for
                        ' videogrid_getRowDataByIndex.
                        tid = g_videoSelectedParams.Keys(i)
                        ' Progress percent is the share of items done so far; e.g. item i = 0 of 4
                        ' reports CInt(1/4*100) = 25, and the last item reports 100.
                        displayStatus("Exporting " & (i + 1) & " of " & g_videoSelectedParams.Count, False, CInt(((i + 1) / g_videoSelectedParams.Count) * 100), False)
                        QuickWriteFile(.FileName, videogrid_getRowDataByIndex(tid, "fullpath") & videogrid_getRowDataByIndex(tid, "filename"), True, False)
                    Next

                    displayStatus("", False, -1, False)

                    showCursor(0)

                    doShowEZFPInfoMessage("M3U file '" & splitFileAndPath(.FileName, False) & "' has been created", WebBrowser1, False, "", False, False)
                End If
            Else
                'do nothing
            End If
        End With

        g_bypassKeyboardShortcuts = False
    End Sub

    ''' <summary>
    ''' Exports the current playlist as an extended .m3u file. It runs only when currentplaylist is
    ''' non-empty and builds the whole file in memory before a single write.
    ''' </summary>
    Private Sub M3uPlaylistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M3uPlaylistToolStripMenuItem.Click

        If g_isExpired Then
            expired_function()
            Exit Sub
        End If

        If currentplaylist <> "" Then

            g_bypassKeyboardShortcuts = True

            With SaveFileDialog1
                .FileName = ""
                .Filter = "M3U files|*.m3u"
                .Title = "Save video list as .m3u"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If .FileName = "" Then
                        'do nothing
                    Else

                        DoEvents(False)

                        displayStatus("Creating " & .FileName & "...", False, -1, False)

                        showCursor(1)

                        Dim sb As StringBuilder = New StringBuilder
                        sb.Clear()

                        ' The #EXTM3U header marks the file as extended M3U so that the #EXTVLCOPT
                        ' option lines below are read.
                        sb.AppendLine("#EXTM3U")
                        For Each de As KeyValuePair(Of Integer, ezfpVideoObject) _
                            In g_ezfpVideoObject
                            displayStatus("Exporting " & de.Value.videoname, False, -1, False)
                            ' For clips, start-time and stop-time option lines come before the
                            ' entry they apply to. Full videos get only their name line.
                            If de.Value.isclip = True Then
                                sb.AppendLine("#EXTVLCOPT:start-time=" & de.Value.starttime)
                                sb.AppendLine("#EXTVLCOPT:stop-time=" & de.Value.endtime)
                            End If

                            sb.AppendLine(de.Value.videoname)
                        Next
                        QuickWriteFile(.FileName, sb.ToString, False, False)
                        sb.Clear()
                        sb = Nothing
                        displayStatus("", False, -1, False)

                        showCursor(0)

                        doShowEZFPInfoMessage("M3U file '" & splitFileAndPath(.FileName, False) & "' has been created", WebBrowser3, False, "", False, False)
                    End If
                Else
                    'do nothing
                End If
            End With

            g_bypassKeyboardShortcuts = False
        End If
    End Sub

    Private Sub RefreshFolderCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshFolderCategoryToolStripMenuItem.Click
        doFolderCategoryMenuOption(5)
    End Sub

#End Region

#Region "Picture Grid"

    ''' <summary>
    ''' Reselects every row of tblPictures whose selected flag is set by passing their positions to
    ''' picturegrid_doSelectRowByIndex as a comma-separated list. For example, selected rows at
    ''' positions 2 and 5 give "2,5".
    ''' </summary>
    Public Sub picturegrid_doHighlightSelectedRowsinGrid()

        Dim sid As String


        ' With nothing selected, the selection call is skipped entirely rather than passed an
        ' empty list.
        If getSelectedImages_Count() = 0 Then
            Exit Sub
        End If

        sid = ""

        For Each tr In tblPictures.FindAll(Function(t) t.selected = True)

            If sid.Length > 0 Then
                sid = sid & ","
            End If

            ' The position is found again by ID; FindIndex returns the first row with that ID, and
            ' a row not found adds nothing.
            Dim fidx As Integer = tblPictures.FindIndex(Function(x) (x.ID = tr.ID))
            If fidx > -1 Then
                sid = (sid & fidx)
            End If
        Next

        picturegrid_doSelectRowByIndex(sid, False, True)
        sid = ""

    End Sub

#End Region

#Region "Picture Grid Template Variable Functions"

    ''' <summary>
    ''' Builds the HTML for one grid cell, chosen by columnid, for picture pid at 1-based position
    ''' idx. It returns "" while an image page is loading, for an unknown column, or when any step
    ''' throws.
    ''' </summary>
    Public Function picturegrid_doRenderColumnData(ByVal columnid As String, ByVal pid As Integer, ByVal idx As Integer) As String

        If bLoadingImagePage Then
            Return ""
        End If

        ' Callers pass a 1-based position; tblPictures is 0-based, so idx 1 addresses
        ' tblPictures(0). The data-position attributes emitted below carry this 0-based value.
        idx -= 1

        Dim tmpVal As String = ""

        Try

            ' Each rendered cell registers its image as visible, so a row with several rendered
            ' columns registers once per column.
            g_VisibleMediaItems.addMediaItem(mediaTypes.images, 1, pid, tblPictures(idx).fullpath & tblPictures(idx).filename)

            Select Case columnid

                ' Only this case returns directly; the others set tmpVal and fall through to the
                ' final Return. The extension is dropped unless chkAlwaysShowMediaExtension is
                ' set.
                Case "filename"
                    Return "<div class=" & Chr(34) & "gezfp-editable-child" & Chr(34) & " data-type=" & Chr(34) & "1" & Chr(34) & " data-position=" & Chr(34) & idx & Chr(34) & " data-id=" & Chr(34) & pid & Chr(34) & " id=" & Chr(34) & "g" & pid & "_" & columnid & Chr(34) & ">" & WebUtility.HtmlEncode(If(Not g_imageDisplayObject.chkAlwaysShowMediaExtension, Path.GetFileNameWithoutExtension(convertmPicturestoDisplayString(tblPictures(idx), columnid, idx, True)), Path.GetFileName(convertmPicturestoDisplayString(tblPictures(idx), columnid, idx, True)))) & "</div>"

                Case "title"

                    Dim eTitle As String = WebUtility.HtmlEncode(picturegrid_doGetTitle(tblPictures(idx).fullpath, tblPictures(idx).filename, tblPictures(idx).ID, idx, Nothing, Nothing, Nothing))

                    tmpVal = "<div class=" & Chr(34) & "gezfp-editable-child" & Chr(34) & " data-type=" & Chr(34) & "2" & Chr(34) & " data-position=" & Chr(34) & idx & Chr(34) & " data-id=" & Chr(34) & pid & Chr(34) & " id=" & Chr(34) & "g" & pid & "_" & columnid & Chr(34) & ">"

                    ' Breaks the encoded title into lines of at most 50 characters, ending at a
                    ' space or at the end of the text. For example, a 70-character title whose
                    ' last space within the first 51 characters sits at position 45 gets "<br>"
                    ' after that space, and again after the rest. Entity text such as "&amp;"
                    ' counts toward the 50.
                    tmpVal = tmpVal & "<span title=" & Chr(34) & eTitle & Chr(34) & ">" & Regex.Replace(eTitle, ".{1,50}( |$)", Function(m As System.Text.RegularExpressions.Match) m.Value & "<br>") & "</span>"

                    tmpVal = tmpVal & "</div>"

                Case "fullpath"


                    tmpVal = WebUtility.HtmlEncode(convertmPicturestoDisplayString(tblPictures(idx), columnid, idx, True))

                    tmpVal = "<span class=" & Chr(34) & "mediaitemtextlink m" & pid & " mediaitemlayout ezfpgipath" & Chr(34) & " title=" & Chr(34) & "show images in: " & tmpVal & Chr(34) & " data-id=" & Chr(34) & pid & Chr(34) & ">" & tmpVal & "</span>"

                Case "category"

                    tmpVal = WebUtility.HtmlEncode(convertmPicturestoDisplayString(tblPictures(idx), columnid, idx, True))

                    tmpVal = "<span class=" & Chr(34) & "mediaitemtextlink m" & pid & " mediaitemlayout ezfpgicategory" & Chr(34) & " title=" & Chr(34) & "show category: " & tmpVal & Chr(34) & "  data-id=" & Chr(34) & pid & Chr(34) & ">" & tmpVal & "</span>"

                Case "filesize", "filedate", "type", "dimensions", "rating", "id"

                    tmpVal = convertmPicturestoDisplayString(tblPictures(idx), columnid, idx, True)


                Case "thumbnail"
                    ' Starts from the spacer image, which remains the source when thumbnails are
                    ' still being produced.
                    Dim tname = EZFP_THUMBNAIL_SPACER

                    Dim timg As String = ""
                    Dim isAnimGif As Boolean = False
                    ' A picture missing from disk may live inside an archive, so extraction is
                    ' tried first unless archive checking is switched off.
                    If Not File.Exists(tblPictures(idx).fullpath & tblPictures(idx).filename) Then
                        If g_ImageArchiveTools.ImageArchiveSetting <> checkArchiveSetting.no_checking Then
                            g_ImageArchiveTools.extractImageFileFromArchive(tblPictures(idx).fullpath & tblPictures(idx).filename, False, True)
                        End If
                    End If
                    Dim imgTag As String
                    If File.Exists(tblPictures(idx).fullpath & tblPictures(idx).filename) Then

                        timg = getImageThumbnailByID(pid)
                        validateImageThumbFilenameLength(timg)
                        ' The expected thumbnail path is recorded on the row before checking
                        ' whether that file exists.
                        tblPictures(idx).thumbname = ezfpImageThumbFolder & timg


                        If File.Exists(ezfpImageThumbFolder & timg) Then
                            timg = Replace(timg, "%20", "%2520")
                            tname = ezfpImageThumbURIFolder & Uri.EscapeDataString(timg)
                            ' With inline GIF animation on, a .gif shows its original file instead
                            ' of the static thumbnail, and thumbname points there too.
                            If IO.Path.GetExtension(tblPictures(idx).filename).ToLower(Globalization.CultureInfo.InvariantCulture) = ".gif" And animateInlineGifs = True Then
                                tname = tblPictures(idx).fullpath & tblPictures(idx).filename
                                tblPictures(idx).thumbname = tname
                            End If
                        Else
                            ' While pictures load or low-quality workers are busy, a spacer is
                            ' shown rather than generating the thumbnail here. Otherwise the
                            ' thumbnail is created synchronously.
                            If bloadingPictures Or areLQThumbGeneratorsRunning() Then
                                tname = EZFP_THUMBNAIL_SPACER
                            Else
                                timg = getImageThumbnailByID(pid)

                                Dim vwidth As Integer
                                Dim vheight As Integer

                                validateImageThumbFilenameLength(timg)

                                timg = ezfpImageThumbFolder & timg
                                vwidth = IIf(isNull(tblPictures(idx).width) = True, 0, tblPictures(idx).width)
                                vheight = IIf(isNull(tblPictures(idx).height) = True, 0, tblPictures(idx).height)

                                ' Missing or zero dimensions are taken from
                                ' pictureDimensionsCompleted, whose entries are "width X height"
                                ' strings; e.g. "1920X1080" gives 1920 and 1080. A malformed entry
                                ' keeps whatever was parsed before the failure.
                                If (Not vwidth > 0 Or Not vheight > 0) Then
                                    If pictureDimensionsCompleted.Contains(tblPictures(idx).fullpath & tblPictures(idx).filename) Then
                                        Try
                                            vwidth = Split(pictureDimensionsCompleted(tblPictures(idx).fullpath & tblPictures(idx).filename), "X")(0)
                                            vheight = Split(pictureDimensionsCompleted(tblPictures(idx).fullpath & tblPictures(idx).filename), "X")(1)
                                        Catch
                                        End Try
                                    End If
                                End If

                                If Not File.Exists(timg) Then
                                    ResizeImage(tblPictures(idx).fullpath & tblPictures(idx).filename, timg,
                                                0, False, vwidth, vheight, 0, False, 0, 0, False, Nothing, 0, 0, False, False, True, False, -1, False, False)
                                    ' The database row is updated only after ResizeImage actually
                                    ' produced the file. It records that thumbnails exist along
                                    ' with the dimensions used.
                                    If File.Exists(timg) Then
                                        ExecSQL("UPDATE pictures SET hasthumbs = {0}, width = {1}, height = {2} WHERE ID = {3}", True, vwidth, vheight, pid)
                                    End If
                                End If


                                If File.Exists(timg) Then
                                    timg = splitFileAndPath(timg, False)
                                    timg = Replace(timg, "%20", "%2520")
                                    tname = ezfpImageThumbURIFolder & Uri.EscapeDataString(timg)
                                Else
                                    tname = "../graphics/noimage.jpg"
                                End If


                            End If
                        End If
                    Else
                        tname = "../graphics/noimage.jpg"
                    End If


                    imgTag = "<span id=" & Chr(34) & "s" & pid & "_img" & Chr(34) & " class=" & Chr(34) & "gimage-container ezfp-hover-image-container ezfp-g1" & Chr(34) & " data-position=" & Chr(34) & idx & Chr(34) & " data-id=" & Chr(34) & pid & Chr(34) & ">"
                    imgTag += "<IMG class=" & Chr(34) & "gimage ezfp-hover-image ezfpimg" & Chr(34) & " id=" & Chr(34) & "g" & pid & "_img" & Chr(34) & " "
                    imgTag += " data-id=" & Chr(34) & pid & Chr(34) & " "

                    ' When inline animation is off and the GIF-animation setting is unchecked,
                    ' animated GIFs are flagged with data-g 1 and a play icon. Every other image
                    ' gets data-g 0.
                    If LCase(Path.GetExtension(tblPictures(idx).filename)) = ".gif" And animateInlineGifs = False And Not My.Forms.frmSettings.chkNoGifAnimations.Checked Then
                        If isImageAnimatedGif(tblPictures(idx).fullpath & tblPictures(idx).filename) Then
                            imgTag += " data-g=" & Chr(34) & "1" & Chr(34) & " "
                            isAnimGif = True
                        Else
                            imgTag += " data-g=" & Chr(34) & "0" & Chr(34) & " "
                            isAnimGif = False
                        End If

                    Else
                        imgTag += " data-g=" & Chr(34) & "0" & Chr(34) & " "
                    End If

                    imgTag += " src="
                    imgTag += Chr(34)
                    imgTag = imgTag & tname & Chr(34) & ">"

                    ' An empty overlay span is added inside each image container, with an id of
                    ' "g" plus pid plus "_img_overlay".
                    imgTag = imgTag & "<span class=" & Chr(34) & "cimg ezfp-centerme ezfp-media-opt" & Chr(34) & " id=" & Chr(34) & "g" & pid & "_img" & "_overlay" & Chr(34) & "></span>"

                    If isAnimGif Then
                        imgTag = imgTag & "<div class=" & Chr(34) & "ezfp-ani-icon" & Chr(34) & "><span class=" & Chr(34) & "glyphicon glyphicon-play" & Chr(34) & "></span></div>"
                    End If

                    imgTag = imgTag & "</span>"

                    tmpVal = imgTag

                Case "tags"


                    ' Tags come from picturegrid_doGetTagInfo with typ 2, the wrapped form.
                    tmpVal = picturegrid_doGetTagInfo(tblPictures(idx).fullpath, tblPictures(idx).filename, tblPictures(idx).ID, idx, 2, False, False)

                Case Else

                    tmpVal = ""

            End Select

        Catch ex As Exception

        End Try

        Return tmpVal

    End Function

#End Region

#Region "Image Thumbnail Generation"

    ''' <summary>
    ''' Reports whether any picture thumbnail worker, low- or high-quality, is busy. The
    ''' high-quality pool is checked only when no low-quality worker is.
    ''' </summary>
    Public Function areImageThumbnailsBeingGenerated() As Boolean

        If areLQThumbGeneratorsRunning() Then
            Return True
        ElseIf areHQThumbGeneratorsRunning() Then
            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' The loop bound is inclusive, so LQThumbnailWorkers is the highest worker index, and the pool
    ''' holds LQThumbnailWorkers + 1 workers. The scan stops at the first busy one.
    ''' </summary>
    Private Function areLQThumbGeneratorsRunning() As Boolean

        Dim retVal As Boolean = False
        For thd As Integer = 0 To LQThumbnailWorkers
            If pictureThumbnailWorkers(thd).IsBusy Then
                retVal = True
                Exit For
            End If
        Next
        Return retVal

    End Function

    ''' <summary>
    ''' Same scan over pictureHQThumbnailWorkers, with HQThumbnailWorkers as the highest index.
    ''' </summary>
    Private Function areHQThumbGeneratorsRunning() As Boolean
        Dim retVal As Boolean = False
        For thd As Integer = 0 To HQThumbnailWorkers
            If pictureHQThumbnailWorkers(thd).IsBusy Then
                retVal = True
                Exit For
            End If
        Next
        Return retVal
    End Function

#End Region

End Class
