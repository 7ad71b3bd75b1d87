' Builds the HTML for one page of a named playlist at a time and stores each finished page in a
' playlist cache. A background worker can fill the cache ahead for pages 2 onward. getPlaylistData
' reads one page of rows from SQL Server Compact, joining playlist entries to their movies. For
' each row it decides whether the entry is a whole video or a bookmarked clip, registers an
' ezfpVideoObject for it, and appends an item div with a lazy-loaded thumbnail, overlays and a
' title. bgwPlaylist_DoWork skips pages already cached and checks for cancellation after each
' page. cancelBackgroundPlaylistProcess blocks until that worker has stopped.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Security.Permissions
Imports System.Linq
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports System.Dynamic
Imports System.Net.HttpListener
Imports System.Text.Encoding
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.Entity

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    '*******************************************************************************************************
    '* retrieve the next page(s) worth of playlist items and store the html in cache
    '*******************************************************************************************************
    Private Sub getPlaylistData(ByVal playlist As String, ByVal page As Integer, ByVal vidWidth As Integer, ByVal vidHeight As Integer, ByVal chkHighlightVideoNotFound As Boolean, ByVal chkDisplayVideoTitle As Boolean)
        ' All rows of the requested page are appended to this builder. It is handed to the cache
        ' only if something was written, so a page past the end of the playlist adds no cache
        ' entry.
        Dim html As New StringBuilder
        Dim divwh As Double
        Dim vwidth As Integer
        Dim vheight As Integer
        Dim counter As Integer = 0

        ' This object is the cache target for the finished page, and its FPS dictionary is passed
        ' to the details builder in list view.
        Dim m_playlist As playlistCacheObject = getNewPlaylistCacheObject()

        doToggleWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips)

        ' The stored thumbSize is a percentage turned into a multiplier here. For example, 150
        ' gives 1.5, so a 200-pixel thumb width becomes 200*0.8*1.5 = 240 pixels in the markup.
        divwh = doGetWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips).thumbSize / 100

        ' Assigning the Double products to Integers rounds them. For example, a vidWidth of 201
        ' gives 160.8, which is stored as 161.
        vwidth = vidWidth * 0.8
        vheight = vidHeight * 0.8

        Using m_conn As New SqlServerCe.SqlCeConnection
            ' Raw SqlCe commands open their own connection, using the store connection string
            ' taken from the Entity Framework connection so they read the same database.
            m_conn.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            ' Paging is 1-based: OFFSET is (page-1)*totalItemsPerPage. With 20 items per page,
            ' page 3 skips 40 rows and returns rows 41 to 60, ordered by position. Only the
            ' playlist name is a parameter; the offset and count are concatenated integers.
            Using m_cmd As New SqlServerCe.SqlCeCommand("SELECT v.id as playlistid, v.bookmarkid as bookmarkid, v.position as position, m.* FROM videoplaylists v INNER JOIN movies m ON v.videoid = m.id WHERE v.description = @playlist order by position ASC OFFSET " & CStr((page - 1) * g_PlaylistParams.totalItemsPerPage) & " ROWS FETCH NEXT " & g_PlaylistParams.totalItemsPerPage & " ROWS ONLY", m_conn)
                m_cmd.Parameters.Add("@playlist", SqlDbType.NVarChar, 255).Value = playlist
                m_conn.Open()
                ' The connection stays open while this reader runs, because the clip branch below
                ' runs a second command on the same connection for each bookmark row.
                Using m_reader As SqlServerCe.SqlCeDataReader = m_cmd.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)
                    While m_reader.Read
                        ' counter is the 1-based row index within this page, and it is passed to
                        ' every display-string conversion.
                        counter += 1
                        vwidth = vidWidth * 0.8
                        vheight = vidHeight * 0.8
                        ' pid prefixes the element ids of the image and all overlays, so each
                        ' item's ids stay distinct by playlist row id.
                        Dim pid As String = "itmplay" & m_reader.Item("playlistid")
                        Dim clipThumb As String = ""
                        Dim m_vProps As New videoProps
                        Dim m_displayFilename As String
                        Dim m_videoExists As Boolean = True

                        populateVPropsFromReader(m_vProps, m_reader)
                        m_displayFilename = convertVPropstoDisplayString(m_vProps, "fullmoviename", counter)

                        ' The movie id arrives as a display string and is converted back to
                        ' Integer. Both the thumbnail lookups and the data-vid attribute depend on
                        ' it.
                        Dim m_videoid As Integer = CType(convertVPropstoDisplayString(m_vProps, "id", counter), Integer)
                        Dim m_checksum As String = convertVPropstoDisplayString(m_vProps, "checksum", counter)

                        'is this an actual video or a bookmark?
                        If m_reader.Item("bookmarkid") = 0 Then
                            ' A bookmarkid of zero marks a whole-video entry. Such entries are
                            ' written with data-type 2 and clip-info type 2, while bookmark
                            ' entries below use 1.
                            Dim m_vObject As New ezfpVideoObject

                            m_vObject.playlistid = CType(m_reader.Item("playlistid"), Integer)
                            m_vObject.isclip = False
                            m_vObject.videoid = m_videoid
                            m_vObject.videoname = m_displayFilename
                            m_vObject.checksum = m_checksum

                            ' The outer div's class and id both carry the playlist row id. View
                            ' mode 2 adds playlist_item and a left-floated playlist_thumb wrapper,
                            ' which is closed later before the details panel is written.
                            html.Append("<div class='item ezfp-iso-detail " & If(playlistPageView = 2, _
                                        "playlist_item ", "") & _
                                        "bookmark_div mediaitem mediaitemtext ezfp-hover-image-container ezfp-vc" & m_reader.Item("playlistid") & "' id='ezfp-vc" & m_reader.Item("playlistid") & "' ")
                            html.Append(" data-id='" & m_reader.Item("playlistid") & "' ")
                            html.Append(" data-position='" & m_reader.Item("position") & "' ")
                            html.Append(" data-type='2' ")
                            html.Append(">")

                            If (playlistPageView = 2) Then
                                html.Append("<div class='playlist_thumb' style='float:left;'>")
                            End If

                            Dim m_customThumbHeight As Integer
                            Dim m_customThumbWidth As Integer

                            Dim m_myVideoThumbnailObject As myVideoThumbnailObject

                            ' The thumbnail record is looked up by full file path and movie id.
                            ' Its thumbnail, isCustom and size fields select the image branch
                            ' below.
                            m_myVideoThumbnailObject = g_VideoThumbnailTools.getMyThumbnailObject(m_vProps.fullpath & m_vProps.fileName, m_videoid)

                            'handle mp3 file
                            If isMP3File(m_displayFilename) Then doGetMP3Thumbnail(m_myVideoThumbnailObject.thumbnail)

                            'is this an embedded thumbnail?
                            If m_myVideoThumbnailObject.thumbnail.Equals(EZFP_THUMBNAIL_PLACEHOLDER) Or _
                                m_myVideoThumbnailObject.thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
                                ' A placeholder or no-thumbnail result is cleared so the first
                                ' branch below emits the placeholder image. The file-existence
                                ' check happens only on this path, so a video that has a real
                                ' thumbnail is always treated as present.
                                m_myVideoThumbnailObject.thumbnail = ""
                                m_videoExists = File.Exists(m_vProps.fullpath & m_vProps.fileName)
                            End If

                            m_vObject.thumbname = m_myVideoThumbnailObject.thumbnail

                            Dim m_vclipimg As String

                            ' This builds the height, width, src and data-original-src part of the
                            ' IMG tag. The real image goes in data-original-src and the
                            ' placeholder in src, for the ezfp-lazy class.
                            If m_vObject.thumbname = "" Then
                                m_vclipimg = " height=" & CInt(vheight * divwh) & " width=" & CInt(vwidth * divwh) & " src=""" & EZFP_THUMBNAIL_PLACEHOLDER & """ data-original-src='" & EZFP_THUMBNAIL_NONE & "'>"
                            ElseIf m_myVideoThumbnailObject.isCustom Then 'is this a custom folder thumb?
                                ' The custom image size is read before the thumbnail call and then
                                ' scaled like the default size. For example, a 300x200 custom
                                ' thumb with divwh 1.0 is written as 240x160.
                                m_customThumbWidth = m_myVideoThumbnailObject.width
                                m_customThumbHeight = m_myVideoThumbnailObject.height

                                g_VideoThumbnailTools.getVideoThumbnail(m_vProps.fullpath & m_vProps.fileName, m_videoid, False, "")

                                'scale the thumb correctly
                                m_customThumbWidth = m_customThumbWidth * 0.8
                                m_customThumbHeight = m_customThumbHeight * 0.8

                                m_vclipimg = " height=" & CInt(m_customThumbHeight * divwh) & " width=" & CInt(m_customThumbWidth * divwh) & " src=""" & EZFP_THUMBNAIL_PLACEHOLDER & """ data-original-src=""" & m_vObject.thumbname & """>"
                            ElseIf m_vObject.thumbname.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Then 'is this an mp3 thumb?
                                Dim m_width As Integer = 0
                                Dim m_height As Integer = 0
                                ' Width and height are returned through the ByRef arguments. If
                                ' nothing sets them, they stay 0 and the image is written with
                                ' zero size.
                                doGetMP3ThumbnailDimensions(m_vObject.thumbname, m_width, m_height, True)
                                m_vclipimg = " height=" & CInt(m_height * divwh) & " width=" & CInt(m_width * divwh)
                                m_vclipimg = m_vclipimg & " src=""" & EZFP_THUMBNAIL_MP3_LOCAL & """ data-original-src=""" & EZFP_THUMBNAIL_MP3_LOCAL & """>"
                            Else
                                ' The clip thumbnail file for this movie id is generated first if
                                ' it is missing, so resizeClipThumb below has a file to work from.
                                If Not File.Exists(g_VideoThumbnailTools.getVideoThumbnailClipNameById(m_videoid)) Then
                                    g_VideoThumbnailTools.getVideoThumbnail(m_vProps.fullpath & m_vProps.fileName, m_videoid, False, "")
                                End If

                                m_vclipimg = " height=" & CInt(vheight * divwh) & " width=" & CInt(vwidth * divwh)
                                m_vclipimg = m_vclipimg & " src=""" & EZFP_THUMBNAIL_PLACEHOLDER & """ data-original-src=""" & resizeClipThumb(m_vObject.thumbname, False, g_VideoThumbnailTools.getVideoThumbnailClipNameById(m_videoid), False, False, m_displayFilename, m_videoid) & """>"
                            End If

                            ' The object is stored in the collection under its playlist row id
                            ' with type 1. Clip entries are stored the same way below.
                            doUpdateVideoClipObjectToCollection(CType(m_reader.Item("playlistid"), Integer), 1, m_vObject)

                            ' Only custom and MP3 images are centred, since their sizes can differ
                            ' from the fixed container below. The matching closing tag uses the
                            ' same test.
                            If m_myVideoThumbnailObject.isCustom Or m_vObject.thumbname.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Then
                                html.Append("<center>")
                            End If

                            ' The container always uses the default scaled size, whatever size the
                            ' image inside it has.
                            html.Append("<span class='ezfp-media-img-container' style='height:" & CInt(vheight * divwh) & "px; width:" & CInt(vwidth * divwh) & "px;'>")
                            html.Append("<IMG id='" & pid & "_img' class='ezfp-vclip1 ezfp-lazy cimg ezfp-hover-image ezfp-video-img' title=""" & System.Net.WebUtility.HtmlEncode(m_displayFilename) & """ ")
                            html.Append(" data-vid=""" & CStr(m_videoid) & """ ")
                            html.Append(m_vclipimg)
                            html.Append("<span id='ezfp-vc" & m_reader.Item("playlistid") & "'></span>")

                            ' When the file was found missing and highlighting is on, a Video Not
                            ' Found overlay replaces the hover play icon.
                            If Not m_videoExists And chkHighlightVideoNotFound Then
                                html.Append("<span class='ezfp-centerme' style='height:100%; width:100%; background: url(../graphics/black75.png); overflow:hidden; display:inline; z-index:99; color:#ffffff;'>")
                                html.Append("<span class='hh2bold ezfp-centerme' style='text-align:center; height:1.2em; width:100%; display:inline; color:#ffffff;'>Video Not Found</span>")
                                html.Append("</span>")
                            Else
                                createVideoHoverPlayIcon(html, pid & "_img_overlay", pid & "_img", "play video", divwh, vwidth, vheight)
                            End If

                            ' The number overlay shows the stored position, not the on-page
                            ' counter. The drag overlay is the scaled thumb height plus 2 pixels.
                            doClipNumberOverlay(html, pid, CType(m_reader.Item("position"), Integer))

                            doClipDraggableOverlay(html, pid, CInt(vheight * divwh) + 2)
                            doRemoveMediaItemOverlay(html, pid, CType(m_reader.Item("playlistid"), Integer), 2)
                            doAddClipInfoOverlay(html, pid, 2)

                            html.Append("<span class='ezfp-clipspan' style='width:" & CStr(CInt(vwidth * divwh)) & "px; background: url(../graphics/black75.png); z-index:97;'>&nbsp;</span>")
                            ' The movie's length column holds seconds, which are converted to a
                            ' duration label.
                            Dim videoDuration As String = convertSecondsToDuration(CType(m_reader.Item("length"), Integer), False, False)

                            addDurationToVideo(html, m_videoid, videoDuration, False, "", "", True)

                            'add an HD overlay if necessary to the screenshot
                            Try
                                ' The HD badge is added for heights of 720 and above. Any
                                ' exception is swallowed, so a bad height value loses only the
                                ' badge and not the whole page.
                                If m_vProps.height >= 720 Then html.Append("<img id='" & pid & "_hd" & "' class='hdoverlay ezfp-hd' src='../graphics/" & getHDIcon(m_vProps.height) & "'>")
                            Catch ex As Exception

                            End Try

                            html.Append("</span>")

                            If m_myVideoThumbnailObject.isCustom Or m_vObject.thumbname.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Then
                                html.Append("</center>")
                            End If

                            ' The filename is the default label. When titles are enabled and a
                            ' title exists, the title is used unless it is blank after trimming,
                            ' in which case the label falls back to the filename.
                            Dim m_title As String = convertVPropstoDisplayString(m_vProps, "filename", counter)

                            If chkDisplayVideoTitle Then
                                If Not IsNothing(convertVPropstoDisplayString(m_vProps, "title", counter)) Then
                                    m_title = convertVPropstoDisplayString(m_vProps, "title", counter) & ""
                                    If m_title.Trim = "" Then m_title = convertVPropstoDisplayString(m_vProps, "filename", counter)
                                End If
                            End If

                            ' In list view the thumb wrapper is closed and a details panel
                            ' follows. Otherwise a description is written at the thumb's width,
                            ' HTML-encoded.
                            If playlistPageView = 2 Then
                                html.Append("</div>")
                                html.Append("<div class='playlist_details playlist_details_on'>")
                                doGenerateVideoPlaylistDetails(html, m_vProps, counter, 1, m_title, CType(m_reader.Item("playlistid"), Integer), m_playlist._g_videoFPSDict)
                                html.Append("</div>")
                            Else
                                html.Append("<div class='playlist_description ezfp-videoclip-desc' style='width:" & CStr(CInt(vwidth * divwh)) & "px;'>" & System.Net.WebUtility.HtmlEncode(m_title) & "</div>")
                            End If
                        Else
                            ' This is the bookmark branch: the clip row is fetched by id on the
                            ' same open connection. One item div is written for each matching
                            ' videoclips row.
                            Using m_clipCmd As New SqlServerCe.SqlCeCommand("SELECT * FROM videoclips WHERE id = @bookmarkid", m_conn)
                                m_clipCmd.Parameters.AddWithValue("@bookmarkid", m_reader.Item("bookmarkid"))
                                Using m_clipReader As SqlServerCe.SqlCeDataReader = m_clipCmd.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)
                                    While m_clipReader.Read
                                        Dim m_vObject As New ezfpVideoObject

                                        m_vObject.playlistid = CType(m_reader.Item("playlistid"), Integer)
                                        m_vObject.isclip = True
                                        m_vObject.videoid = m_videoid
                                        m_vObject.videoname = m_displayFilename
                                        m_vObject.checksum = m_checksum

                                        ' The clip id, name and time range are copied from the
                                        ' clip row. The video fields are the same ones set for
                                        ' whole videos.
                                        m_vObject.clipid = m_clipReader.Item("id")
                                        m_vObject.clipname = m_clipReader.Item("description")
                                        m_vObject.starttime = m_clipReader.Item("starttime")
                                        m_vObject.endtime = m_clipReader.Item("endtime")

                                        html.Append("<div class='item ezfp-iso-detail " & If(playlistPageView = 2, _
                                                    "playlist_item ", "") & _
                                                    "bookmark_div mediaitem mediaitemtext ezfp-hover-image-container ezfp-vc" & m_reader.Item("playlistid") & "' id='ezfp-vc" & m_reader.Item("playlistid") & "' ")
                                        html.Append(" data-id='" & m_reader.Item("playlistid") & "' ")
                                        html.Append(" data-position='" & m_reader.Item("position") & "' ")
                                        html.Append(" data-type='1' ")
                                        html.Append(">")

                                        If playlistPageView = 2 Then
                                            html.Append("<div class='playlist_thumb' style='float:left;'>")
                                        End If

                                        ' A clip thumbnail is expected at the clip folder plus the
                                        ' clip ID and .jpg. If resizing reports no local
                                        ' thumbnail, the video file's existence is checked, the
                                        ' thumbnail is remade, and the resize is tried once more.
                                        Dim fileName As String = ezfpVideoClipFolder & m_clipReader.Item("ID") & ".jpg"
                                        clipThumb = resizeClipThumb(fileName, False, "", True, False, "", -1)

                                        If clipThumb.Equals(EZFP_THUMBNAIL_NONE_LOCAL) Then
                                            m_videoExists = File.Exists(m_vProps.fullpath & m_vProps.fileName)
                                            doRemakeVideoClipThumbnail(m_vObject, True, False)
                                            fileName = ezfpVideoClipFolder & m_clipReader.Item("ID") & ".jpg"
                                            clipThumb = resizeClipThumb(fileName, False, "", True, False, "", -1)
                                        End If

                                        m_vObject.thumbname = clipThumb

                                        doUpdateVideoClipObjectToCollection(CType(m_reader.Item("playlistid"), Integer), 1, m_vObject)

                                        ' Clip images always use the default scaled size and keep
                                        ' the clip id in data-rid1, next to the movie id in
                                        ' data-vid.
                                        html.Append("<span class='ezfp-media-img-container' style='height:" & CInt(vheight * divwh) & "px; width:" & CInt(vwidth * divwh) & "px;'>")
                                        html.Append("<IMG id='" & pid & "_img' class='ezfp-vclip2 ezfp-lazy cimg ezfp-hover-image ezfp-video-img' title=""" & System.Net.WebUtility.HtmlEncode("" & m_clipReader.Item("description")) & """" & " ")
                                        html.Append(" height=" & CInt(vheight * divwh) & " width=" & CInt(vwidth * divwh) & " src=""" & EZFP_THUMBNAIL_PLACEHOLDER & """ ")
                                        html.Append(" data-original-src=""" & clipThumb & """ ")
                                        html.Append(" data-vid=""" & CStr(m_videoid) & """ ")
                                        html.Append(" data-rid1=""" & m_clipReader.Item("ID") & """ ")
                                        html.Append(">")

                                        html.Append("<span id='ezfp-vc" & m_reader.Item("playlistid") & "'></span>")

                                        If Not m_videoExists And chkHighlightVideoNotFound Then
                                            html.Append("<span class='ezfp-centerme' style='height:100%; width:100%; background: url(../graphics/black75.png); overflow:hidden; display:inline; z-index:99; color:#ffffff;'>")
                                            html.Append("<span class='hh2bold ezfp-centerme' style='text-align:center; height:1.2em; width:100%; display:inline; color:#ffffff;'>Video Not Found</span>")
                                            html.Append("</span>")
                                        Else
                                            createVideoHoverPlayIcon(html, pid & "_img_overlay", pid & "_img", "play video", divwh, vwidth, vheight)
                                        End If

                                        doClipNumberOverlay(html, pid, CType(m_reader.Item("position"), Integer))

                                        doClipDraggableOverlay(html, pid, CInt(vheight * divwh) + 2)
                                        doRemoveMediaItemOverlay(html, pid, CType(m_reader.Item("playlistid"), Integer), 2)
                                        doAddClipInfoOverlay(html, pid, 1)

                                        html.Append("<span class='ezfp-clipspan' style='width:" & CStr(CInt(vwidth * divwh)) & "px; background: url(../graphics/black75.png); z-index:97;'>&nbsp;</span>")
                                        ' Clips show a start to end time range, both converted
                                        ' from seconds, instead of the movie's total length.
                                        html.Append("<span class='ezfpmediacount ezfp-clipoverlay-1 ezfp-clipoverlay-wf'>" + convertSecondsToDuration(CType(m_clipReader.Item("starttime"), Integer), False, False) + " - " + convertSecondsToDuration(CType(m_clipReader.Item("endtime"), Integer), False, False) + "</span>")

                                        'add an HD overlay if necessary to the screenshot
                                        Try
                                            If m_vProps.height >= 720 Then html.Append("<img id='" & pid & "_hd" & "' class='hdoverlay ezfp-hd' src='../graphics/" & getHDIcon(m_vProps.height) & "'>")
                                        Catch ex As Exception

                                        End Try

                                        html.Append("</span>")

                                        If playlistPageView = 2 Then
                                            html.Append("</div>")
                                            html.Append("<div class='playlist_details playlist_details_on'>")
                                            Dim m_clipName As String = m_clipReader.Item("description")
                                            Dim m_clipid As Integer = CType(m_clipReader.Item("ID"), Integer)
                                            ' The clip details panel gets the clip name and id
                                            ' together with the movie id and playlist row id.
                                            doGenerateVideoClipDetails(html, m_clipName, m_clipid, m_videoid, CType(m_reader.Item("playlistid"), Integer))
                                            html.Append("</div>")
                                        Else
                                            html.Append("<div class='playlist_description ezfp-videoclip-desc' style='width:" & CStr(CInt(vwidth * divwh)) & "px;'>" & System.Net.WebUtility.HtmlEncode("" & m_clipReader.Item("description")) & "</div>")
                                        End If
                                    End While
                                End Using
                            End Using
                        End If
                        ' This closes the item div opened in either branch, so exactly one closing
                        ' tag is written per playlist row.
                        html.Append("</div>")
                    End While
                    m_reader.Close()
                End Using
            End Using
            m_conn.Close()
        End Using
        ' Pages are cached only when they contain markup; the caching itself is handled by
        ' doAddPlaylistPageToCache.
        If html.Length > 0 Then doAddPlaylistPageToCache(html, m_playlist)
    End Sub

    Private Sub bgwPlaylist_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwPlaylist.DoWork
        ' The worker argument is the playlist name used for every page query.
        Dim m_params As String = CType(e.Argument, String)
        Dim i As Integer

        ' Pages start at 2, so page 1 is never built here. Cached pages are skipped, and the
        ' display settings are read from shared globals on the worker thread.
        For i = 2 To g_PlaylistParams.totalPages
            If Not g_PlaylistCache.ContainsKey(i) Then
                getPlaylistData(m_params, i, g_videoDisplayObject.thumbWidth, g_videoDisplayObject.thumbHeight, g_videoDisplayObject.chkHighlightVideoNotFound, g_videoDisplayObject.displayVideoTitle)
            End If

            ' Cancellation is checked only after a page is done, so a page in progress is always
            ' finished and cached first.
            If bgwPlaylist.CancellationPending Then
                Exit For
            End If
        Next
    End Sub

    Private Sub bgwPlaylist_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwPlaylist.RunWorkerCompleted

    End Sub

    Private Sub cancelBackgroundPlaylistProcess()
        ' CancelAsync only sets a flag. The loop calls DoEvents until IsBusy is false, so on
        ' return no page is being built, though the caller may wait for the current page to
        ' finish.
        If bgwPlaylist.IsBusy Then
            bgwPlaylist.CancelAsync()
            While bgwPlaylist.IsBusy
                DoEvents(False)
            End While
        End If
    End Sub

End Class
'END OF CLASS DEFINITION
