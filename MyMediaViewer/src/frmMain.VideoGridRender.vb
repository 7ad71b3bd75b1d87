' Builds the HTML for each cell of the video grid shown in WebBrowser1 and keeps the grid's
' in-memory rows in step with later edits. videogrid_doRenderColumnData finds a row in
' g_videoGridRows by position and, per column id, either formats the value through
' convertVPropstoDisplayString or hands off to the FPS, thumbnail, tag, cast and playlist
' renderers. The thumbnail renderer also appends the now-playing, clip, HD and duration overlays.
' Missing FPS values and thumbnails are queued to background workers started from here, and the
' cell shows a placeholder until then. videogrid_doUpdateData writes edits into
' g_videoSelectedParams and g_videoGridRows, then calls the page's updateRowDataById with
' arguments escaped by jsStringContent.
Imports System.Reflection
Imports MadMilkman.Ini
Imports System.Text
Imports System.IO
Imports HtmlAgilityPack
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    'render function for columns of a row on the table
    Public Function videogrid_doRenderColumnData(columnid As String, vid As Integer, idx As Integer) As String
        ' Callers pass a one-based position, while g_videoGridRows is keyed from zero, so idx 1
        ' reads row 0; the shifted idx is what later lands in every data-position attribute.
        idx -= 1

        Dim strReturn As String
        ' A position with no stored row renders as an empty cell rather than failing.
        If g_videoGridRows.ContainsKey(idx) Then
            Dim myvProp As videoProps
            myvProp = g_videoGridRows(idx)

            ' The item is registered each time any column of the row is rendered, including
            ' unknown column ids. The path is formed by plain concatenation of fullpath and
            ' fileName, as everywhere in this file.
            g_VisibleMediaItems.addMediaItem(0, 1, vid, myvProp.fullpath & myvProp.fileName)
            Select Case columnid
                Case "filename"
                    ' Editable cell tagged data-type 1 with the id g{vid}_filename.
                    ' Path.GetFileName strips any directory part, and the extension setting
                    ' decides between, for example, "clip.mp4" and "clip" before the text is
                    ' HTML-encoded.
                    strReturn = "<div class=""gezfp-editable-child"" data-type=""1"" data-position=""" & idx & """ data-id=""" & vid & """ id=""g" & vid & "_" & columnid & """>" & System.Net.WebUtility.HtmlEncode(If(g_videoDisplayObject.chkAlwaysShowMediaExtension, Path.GetFileName(convertVPropstoDisplayString(myvProp, columnid, idx)), Path.GetFileNameWithoutExtension(convertVPropstoDisplayString(myvProp, columnid, idx)))) & "</div>"
                Case "title"
                    ' Same editable wrapper as the filename cell, but data-type 2 and the encoded
                    ' title text.
                    strReturn = "<div class=""gezfp-editable-child"" data-type=""2"" data-position=""" & idx & """ data-id=""" & vid & """ id=""g" & vid & "_" & columnid & """>" & System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(myvProp, columnid, idx)) & "</div>"
                Case "fullpath"
                    ' The path is encoded once and reused both in the tooltip attribute and as the
                    ' visible link text.
                    Dim fpath As String = System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(myvProp, columnid, idx))
                    strReturn = "<div class=""mediaitemtextlink m" & vid & " mediaitemlayout ezfpgvpath"" title=""show videos in: " & fpath & """ data-position=""" & idx & """ data-id=""" & vid & """>" & fpath & "</div>"

                Case "category"
                    Dim catname As String = System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(myvProp, columnid, idx))
                    strReturn = "<span class=""mediaitemtextlink m" & vid & " mediaitemlayout ezfpgvcategory"" title=""show category: " & catname & """ data-position=""" & idx & """ data-id=""" & vid & """>" & catname & "</span>"
                Case "filesize"
                    ' These columns return the display string exactly as
                    ' convertVPropstoDisplayString builds it, with no wrapper element and no
                    ' encoding added here.
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "filedate"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "extension"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "length"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "width"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "kbps"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "rating"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "irating"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "plays"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "thumb"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "id"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "checksum"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "bookmarks"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "addeddate"
                    strReturn = convertVPropstoDisplayString(myvProp, columnid, idx)
                Case "fps"
                    ' FPS is read from the row data by index rather than from myvProp, and may
                    ' queue a background measurement.
                    strReturn = videogrid_doRenderFPS(myvProp.fullpath, myvProp.fileName, vid, idx)
                Case "mpaa"
                    ' An empty mpaa value still yields the span with id mpaa_g{vid}, only with an
                    ' empty class.
                    strReturn = "<span class='" & If(myvProp.mpaa.Length > 0, "mpaa ", "") & "' id='mpaa_g" & vid & "'>" & System.Net.WebUtility.HtmlEncode(myvProp.mpaa) & "</span>"
                Case "thumbnail"
                    strReturn = videogrid_doRenderThumbnail(myvProp.fullpath, myvProp.fileName, myvProp.thumbname, vid, idx)
                Case "tags"
                    strReturn = doGetVideoTagInfo(myvProp.fullpath, myvProp.fileName, vid, idx, 2, False, False)
                Case "cast"
                    strReturn = doGetVideoCastInfo(myvProp.fullpath, myvProp.fileName, vid, idx, 2, False)
                Case "playlists"
                    ' The playlist markup is wrapped in a scrollable div with the id
                    ' {vid}_gplaylists.
                    strReturn = "<div class=""playlistdetails scrolltheme"" id=""" & vid & "_gplaylists"">" & doGetVideoPlaylists(vid, idx, False) & "</div>"
                Case Else
                    ' Unrecognised column ids render as an empty string.
                    strReturn = ""
            End Select
        Else
            strReturn = ""
        End If

        Return strReturn
    End Function

    'render the fps data
    Public Function videogrid_doRenderFPS(vpath As String, vname As String, vid As Integer, vidx As Integer) As String
        Dim sb As New StringBuilder
        ' An empty string here means the frame rate is not yet known for this row.
        Dim fps As String = videogrid_getRowDataByIndex(vidx, "fps")

        Dim item As videoFPSObject
        sb.Append("<span id='gfps" & vid & "'>")
        ' A measurement is requested only while the value is empty, the fps column is visible and
        ' the media file is on disk.
        If fps.Length = 0 And g_videoGridColumnParams("fps").columnVisibility.Equals("visible") AndAlso File.Exists(vpath & vname) Then
            ' The ContainsKey guard keeps one pending entry per video id, so rendering the same
            ' row again does not queue it twice.
            If Not g_videoFPSDict.ContainsKey(vid) Then

                item = New videoFPSObject
                item.movieID = vid
                item.idx = vidx
                item.videoname = vpath + vname
                g_videoFPSDict.Add(vid, item)
            End If

            ' The worker is started on every call that meets the conditions above, even when the
            ' video was already queued.
            Call doStartVideoFPSworker()
        End If
        ' "#.00" always gives two decimals: 29.97 stays "29.97", 30 becomes "30.00", and 0.5
        ' becomes ".50". While the worker has no value yet, the span holds &nbsp;.
        sb.Append(If(fps.Length > 0, Format(CDbl(fps), "#.00"), "&nbsp;"))
        ' The trailing space after the span is part of the returned markup.
        sb.Append("</span> ")
        Return sb.ToString
    End Function

    'render the thumbnail for a grid row
    Public Function videogrid_doRenderThumbnail(vpath As String, vname As String, vthumbname As String, _vid As String, vidx As Integer) As String
        ' thumbSize is a percentage, so a setting of 50 gives a zoom of 0.5 and 150 gives 1.5.
        Dim currentZoom As Double = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos).thumbSize / 100
        ' The default thumbnail size comes from the settings form's text boxes, converted to
        ' Integer on assignment.
        Dim defaultWidth As Integer = My.Forms.frmSettings.txtVidThumbWidth.Text
        Dim defaultHeight As Integer = My.Forms.frmSettings.txtVidThumbHeight.Text

        ' The id arrives as a String; the Integer copy is used for keys and markup, the String for
        ' the thumbnail lookup and the now-playing check.
        Dim vid As Integer = _vid
        Dim thumbnailExists As Boolean = doesMediaFileExist(vpath & vname, True, False) 'check if file exists
        Dim queueThumbnailRegeneration As Boolean = False
        Dim testThumb As myVideoThumbnailObject = g_VideoThumbnailTools.getMyThumbnailObject(vpath & vname, _vid)
        ' Resized copies are cached per video id as vcache\{vid}.jpg under ezfpCacheFolder.
        Dim cacheThumbName As String = ezfpCacheFolder + "\vcache\" & vid & ".jpg"

        If testThumb.thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
            ' With no thumbnail on record, the media existence check is repeated with the last
            ' flag set to True.
            thumbnailExists = doesMediaFileExist(vpath & vname, True, True) 'check if file exists
        End If

        ' Both the placeholder and the "none" marker mean a thumbnail must be produced.
        If testThumb.thumbnail.Equals(EZFP_THUMBNAIL_PLACEHOLDER) Or testThumb.thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
            queueThumbnailRegeneration = True
        End If

        If queueThumbnailRegeneration Then
            ' Any cached resized copy is removed first, so the old image cannot be served once a
            ' new thumbnail exists.
            KillFiles(cacheThumbName, False)
            If g_OnDemandVideoThumbnails Then
                If thumbnailExists Then
                    ' Queuing happens only with on-demand thumbnails enabled, the media file
                    ' present and no job already held for this id in ezfpVideoThumbnailObj.
                    If Not ezfpVideoThumbnailObj.ContainsKey(vid) Then
                        testThumb.thumbnail = g_VideoThumbnailTools.getVideoThumbnailNameById(vpath & vname, vid, False, False, False, False)
                        Dim vThumb As New movieThumbObject
                        With vThumb
                            .ID = vid
                            .updateSingle = False
                            .useMPC = False
                            .suppressMsg = True
                            .onlyifNeeded = True
                            .thumbPath = splitFileAndPath(testThumb.thumbnail, True)
                            .thumbName = splitFileAndPath(testThumb.thumbnail, False)
                            .movieName = vpath + vname
                            .highRes = False
                            .processed = False
                        End With
                        ' The job is handed over with command 1 and the background process is then
                        ' started.
                        doVideoThumbnailWorkerCommand(1, Nothing, vid, vThumb)
                        doStartVideoThumbnailBackgroundProcess(True)
                    End If
                    ' The cell shows the placeholder until the worker finishes; when the media is
                    ' missing, the thumbnail keeps its "none" or placeholder marker.
                    testThumb.thumbnail = EZFP_THUMBNAIL_PLACEHOLDER
                End If
            End If
        Else
            ' A shrunken cached copy is used only when zoom is below 1, the thumbnail is not
            ' EZFP_THUMBNAIL_MP3_LOCAL and useDefaultExisting is off. Example: zoom 0.5 with
            ' defaults of 160 by 90 resizes to 80 by 45.
            If Not (currentZoom >= 1 Or testThumb.thumbnail.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Or testThumb.useDefaultExisting) Then
                ' An existing cache file is reused without resizing again.
                If File.Exists(cacheThumbName) Then
                    testThumb.thumbnail = cacheThumbName
                Else
                    ' Resizing happens only in grid view; other page views get the placeholder.
                    If videoPageView = EZFPVideoPageView.GridView Then
                        If Not File.Exists(testThumb.thumbnail) Then
                            'look up the thumbnail if it is not on disk
                            testThumb.thumbnail = g_VideoThumbnailTools.getVideoThumbnail(vpath & vname, vid, False, "")

                        End If
                        If File.Exists(testThumb.thumbnail) Then
                            ' The target size is the default size times the zoom, converted from
                            ' Double when passed.
                            ResizeImage(testThumb.thumbnail, cacheThumbName, 0, False, defaultWidth, defaultHeight, 0, False, 0, 0, False, Nothing, defaultWidth * currentZoom, defaultHeight * currentZoom, False, False, True, False, -1, False, False)
                            testThumb.thumbnail = cacheThumbName
                        Else
                            testThumb.thumbnail = EZFP_THUMBNAIL_PLACEHOLDER
                        End If
                    Else
                        testThumb.thumbnail = EZFP_THUMBNAIL_PLACEHOLDER
                    End If
                End If
                ' Cache paths are made relative for the page: LocalAppDataFolder becomes ".." and
                ' backslashes become forward slashes, so LocalAppDataFolder\x\vcache\12.jpg turns
                ' into ../x/vcache/12.jpg. Other paths are left as they are.
                If testThumb.thumbnail.Contains(ezfpCacheFolder + "\vcache\") Then
                    testThumb.thumbnail = testThumb.thumbnail.Replace(LocalAppDataFolder, "..").Replace("\", "/")
                End If
            End If
        End If
        ' Duration, width and height are read as strings from the row and converted with CInt for
        ' the preview registration.
        doAddVideoPreviewObject(vid, CInt(videogrid_getRowDataByIndex(vidx, "duration")), vpath & vname, CInt(videogrid_getRowDataByIndex(vidx, "vwidth")), CInt(videogrid_getRowDataByIndex(vidx, "vheight")))

        Dim vPageHTML As New StringBuilder
        ' This container span stays open while the image and all overlays are appended, and is
        ' closed at the end of the function.
        vPageHTML.Append("<span id='ezfpvideo-" & vid & "-containerg' style='position:relative;' class='gimage-container ezfp-hover-image-container' data-position='" & vidx & "' data-id='" & vid & "'>")
        vPageHTML.Append("<img id='g" & vid & "_img' class='gimage ezfp-hover-image mediaitem' style='border:0; cursor:pointer;' data-position='" & vidx & "' data-id='" & vid & "' src=""").Append(testThumb.thumbnail).Append(""">")

        Dim actualHeight As Integer = testThumb.height
        Dim actualWidth As Integer = testThumb.width

        ' The centred overlay span is added only when the media file exists.
        If thumbnailExists Then
            vPageHTML.Append("<span class=""cimg ezfp-centerme ezfp-media-opt"" id=""g" & vid & "_img_overlay""></span>")
        End If

        doAddVideoNotFoundOverlay(thumbnailExists, vPageHTML, "g" & vid & "-vnf")

        Dim nowPlayingVisible As Boolean = False
        ' The badge is shown when this video is the current movie and the embedded player is
        ' playing or paused.
        If currentMovieID = _vid AndAlso (My.Forms.frmEmbeddedWMP.getPlayState = WMPLib.WMPPlayState.wmppsPlaying Or My.Forms.frmEmbeddedWMP.getPlayState = WMPLib.WMPPlayState.wmppsPaused) Then
            nowPlayingVisible = True
        End If
        ' The now-playing span is always emitted; without playback it is empty and lacks the
        ' ezfp-visible class.
        vPageHTML.Append("<span id='vg" & vid & "_np' class='ezfp-nowplaying ezfp-nowplaying-sm")
        If nowPlayingVisible Then
            vPageHTML.Append(" ezfp-visible'>NOW PLAYING")
        Else
            vPageHTML.Append("'>")
        End If
        vPageHTML.Append("</span>")

        Dim clips As String = videogrid_getRowDataByIndex(vidx, "videoclips")
        ' A stored value of "U" triggers a fresh clip lookup through videogrid_doGetVideoClips
        ' before the preview HTML is built.
        If clips.Equals("U") Then
            clips = videogrid_doGetVideoClips(vpath, vname, videogrid_getRowDataByIndex(vidx, "checksum"), vid, vidx, videogrid_getRowDataByIndex(vidx, "bookmarks"), False, False)
        End If
        vPageHTML.Append(doGetVideoClipPreviewHTML(clips, "bmg_", vid, videogrid_getRowDataByIndex(vidx, "bookmarks"), False))

        'add HD icon if any
        addHDIconToVideo(vPageHTML, vidx, vid, True)

        'add duration
        addDurationToVideo(vPageHTML, vid, videogrid_getRowDataByIndex(vidx, "length"), True)
        ' Closes the container span opened above; a trailing space follows it.
        vPageHTML.Append("</span> ")
        Return vPageHTML.ToString
    End Function

    'adds the duration to the html
    Private Sub addDurationToVideo(ByRef vPageHTML As StringBuilder, ByRef vid As Integer, ByRef rlength As String, isgrid As Boolean, Optional _style As String = "", Optional _class As String = "", Optional nobackground As Boolean = False)
        ' Any exception is swallowed, leaving the builder with whatever was appended before it.
        Try
            ' A leading "00:" hour part is dropped and then one leading zero: "00:05:30" becomes
            ' "5:30", "01:02:03" becomes "1:02:03", and "00:00:45" becomes "0:45".
            Dim _length As String = If(Mid(rlength, 1, 3) = "00:", Mid(rlength, 4), rlength)

            If Mid(_length, 1, 1) = "0" Then
                _length = Mid(_length, 2)
            End If
            ' The element id is vg{vid}_durdiv in the grid and v{vid}_durdiv otherwise; the
            ' optional class and style are added only when non-empty.
            vPageHTML.Append("<span class=""ezfp-lh ezfpmediacount durationoverlay " & If(nobackground, "ezfp-back-none ", "") & "ezfp-video-duration" & If(_class.Length > 0, " " + _class, "") & """" & If(_style.Length > 0, " style=""" + _style + """", "") & " id=""v" & If(isgrid, "g", "") & vid & "_durdiv"">")
            vPageHTML.Append(_length)
            vPageHTML.Append("</span>")
        Catch ex As Exception

        End Try
    End Sub

    'add HD to media
    Private Sub addHDIconToVideo(ByRef vPageHTML As StringBuilder, ByRef vidx As Integer, ByRef ID As Integer, isGrid As Boolean, Optional _style As String = "", Optional _class As String = "")

        Try
            ' A non-numeric height throws into the empty Catch, so no icon is added.
            Dim vheight As Integer = CInt(videogrid_getRowDataByIndex(vidx, "vheight"))

            'add HD icon
            If vheight >= 720 Then
                ' Heights of 720 or more get an icon chosen by getHDIcon, with the id gv{ID}_hd in
                ' the grid and v{ID}_hd otherwise.
                vPageHTML.Append("<img id=""" + If(isGrid, "g", "") + "v" & ID & "_hd"" class=""hdoverlay ezfp-hd" + If(_class.Length > 0, " " + _class, "") & """" & If(_style.Length > 0, " style=""" + _style + """", "") & " src=""../graphics/" + getHDIcon(vheight) + """>")
            End If
        Catch ex As Exception

        End Try
    End Sub

    'handles data update for the grid
    Public Sub videogrid_doUpdateData(id As String, vidx As Integer, columnName As String, columnValue As Object)
        Dim needsUpdate As Boolean = False
        needsUpdate = False
        ' Only checksum, filename and fullpath are tracked in the selected-item entry, and the
        ' entry is assigned back to the dictionary only when one of them changed.
        If g_videoSelectedParams.ContainsKey(vidx) Then
            Dim mySParam As videoSelectedParams = g_videoSelectedParams(vidx)
            Select Case columnName
                Case "checksum"
                    mySParam.checksum = CStr(columnValue)
                    needsUpdate = True
                Case "filename"
                    mySParam.filename = CStr(columnValue)
                    needsUpdate = True
                Case "fullpath"
                    mySParam.fullpath = CStr(columnValue)
                    needsUpdate = True
            End Select
            If needsUpdate Then
                g_videoSelectedParams(vidx) = mySParam
            End If

        End If

        ' The flag is reset so the grid-row update below is decided on its own.
        needsUpdate = False
        If g_videoGridRows.ContainsKey(vidx) Then
            Dim myvProp As videoProps = g_videoGridRows(vidx)
            Select Case columnName
                Case "filedate"
                    myvProp.filedate = CDate(columnValue)
                    needsUpdate = True
                Case "plays"
                    ' The grid's "plays" column is stored in the views field.
                    myvProp.views = CInt(columnValue)
                    needsUpdate = True
                Case "title"
                    myvProp.title = CStr(columnValue)
                    needsUpdate = True
                Case "checksum"
                    myvProp.checksum = CStr(columnValue)
                    needsUpdate = True
                Case "rating"
                    myvProp.rating = CStr(columnValue)
                    needsUpdate = True
                Case "filename"
                    myvProp.fileName = CStr(columnValue)
                    needsUpdate = True
                Case "bookmarks"
                    myvProp.bookmarks = CInt(columnValue)
                    needsUpdate = True
                Case "fps"
                    myvProp.fps = CDbl(columnValue)
                    needsUpdate = True
            End Select
            If needsUpdate Then
                ' Changed grid rows go through doUpdateVideoDataCollection rather than a direct
                ' dictionary assignment.
                doUpdateVideoDataCollection(myvProp, vidx)
            End If
        End If

        ' Rating is sent to the page in display form, built from a fresh videoProps holding only
        ' the ID and the rating.
        If columnName = "rating" Then
            Dim vprop As New videoProps
            vprop.ID = CInt(id)
            vprop.rating = CStr(columnValue)
            execJSScript(WebBrowser1, "updateRowDataById(""" + jsStringContent(id) + """,""rating"",""" + jsStringContent(convertVPropstoDisplayString(vprop, "rating", vidx)) + """);", True)
        Else
            If g_videoGridColumnParams.ContainsKey(columnName) Then
                ' Other columns are pushed as raw text, and only when the grid knows the column
                ' name.
                execJSScript(WebBrowser1, "updateRowDataById(""" + jsStringContent(id) + """,""" + jsStringContent(columnName) + """,""" & jsStringContent(CStr(columnValue)) & """);", True)
            End If
        End If
    End Sub

    'escapes text for use inside a quoted javascript string
    Private Shared Function jsStringContent(value As String) As String
        ' Nothing becomes an empty string.
        If value Is Nothing Then Return ""
        Dim sb As New StringBuilder(value.Length)
        For Each c As Char In value
            Select Case c
                ' Backslash and both quote kinds are escaped, so the result can sit inside either
                ' single- or double-quoted JavaScript strings.
                Case "\"c
                    sb.Append("\\")
                Case """"c
                    sb.Append("\""")
                Case "'"c
                    sb.Append("\'")
                Case "<"c, ">"c, "&"c
                    sb.AppendFormat("\u{0:x4}", AscW(c))
                Case Else
                    If AscW(c) < 32 OrElse AscW(c) = &H2028 OrElse AscW(c) = &H2029 Then
                        sb.AppendFormat("\u{0:x4}", AscW(c))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

    'update the row data with the tag info
    Public Sub videogrid_doUpdateRowTagInfo(vpath As String, vname As String, vid As String, tags As String, rawtags As String, cast As String, rawcast As String)

        ' g_videoGridRowsByID maps a video id to its row index in g_videoGridRows.
        If g_videoGridRowsByID.ContainsKey(vid) Then
            Dim vprops As videoProps = g_videoGridRows(g_videoGridRowsByID(vid))
            ' The row is changed only when its stored ID matches the requested id.
            If vprops.ID = vid Then 'video is shown here so update the info
                vprops.tags = tags
                vprops.rawtags = rawtags
                vprops.cast = cast
                vprops.rawcast = rawcast
                ' The updated row is assigned back to its index in g_videoGridRows.
                g_videoGridRows(g_videoGridRowsByID(vid)) = vprops
            End If
        End If
    End Sub
End Class
