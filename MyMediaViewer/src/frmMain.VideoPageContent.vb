' Builds the HTML for one page of video grid tiles and appends it to the caller's StringBuilder.
' For each grid position on the page it reads the row's fields by index, works out the thumbnail
' source and size, and writes a tile holding the image with its overlays, an icon band, a compact
' thumb view and a details table. Along the way it changes shared state: visible-item counters and
' lists, g_videoDisplayObject.lastPageID, the pending-thumbnail dictionary, the thumbnail worker
' queue and cached thumbnail files. Each tile is built in its own buffer and copied to vPageHTML
' only once complete, so a tile that throws partway adds nothing and ends the page. The loop stops
' after one page of rows, at the end of the grid, or when the background loader is cancelled.
#Region "Imports"

Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Linq
Imports System.Security.Permissions
Imports gTrackBar
Imports System.Data.Common
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TrackBar
Imports WMPLib
Imports AxWMPLib
Imports ExpTreeLib

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Mouse Movement Detection and UI Toggles"


#End Region

#Region "Added 2013"

#End Region

#Region "Video Page"

#Region "Load Video Grid Form"

    ''' <summary>
    ''' Appends tiles for 1-based page number page to vPageHTML. loadmore suppresses the NOW PLAYING
    ''' check. Row values are read by grid position, so idx, not the database ID, selects the row,
    ''' drives highlighting and is written into data-position.
    ''' </summary>
    Private Sub doGenerateVideoPageContent(ByRef vPageHTML As StringBuilder, page As Integer, Optional loadmore As Boolean = False)
        Dim bIsHighlight = False
        Dim ctr As Integer
        Dim width As Integer, height As Integer, twidth As Integer, theight As Integer, vPageWidth As Integer, vWidth As Integer
        Dim bIsIsoView As Boolean
        ' rpt is the number of tiles per page and bounds the loop below.
        Dim rpt As Integer = getTotalVidThumbsPerPage()
        Dim vpd = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos)
        Dim totalrows = 1
        Dim thumbsHTML As New StringBuilder
        ' Comma-separated names of the detail rows to show. Split does not trim, so an entry with
        ' a space before it, such as " Title", will not match the Contains checks in the details
        ' table.
        Dim vidfields As String = getConfigValueByParam("videodetailfields")
        Dim vfields As String() = Split(vidfields, ",")
        ' thumbSize is a percentage, so a value of 150 gives a ratio of 1.5 and 80 gives 0.8.
        ' Every pixel size written below is scaled by it.
        Dim tRatio As Double = vpd.thumbSize / 100

        width = g_videoDisplayObject.thumbWidth
        height = g_videoDisplayObject.thumbHeight

        Dim idx As Integer
        ' Example: page 3 with 20 tiles per page starts at row index (3 - 1) * 20 = 40.
        idx = (page - 1) * rpt  'multiply the page# minus 1 multiply the the # of thumbs per page to get the actual row index from the videlist
        ' Any exception from a row, for example a non-numeric id or an fdate that does not convert
        ' to a Date, ends the loop in the empty Catch. Tiles already appended to vPageHTML stay
        ' there.
        Try
            For ctr = 1 To rpt
                ' Counted before the row is read, so a row that then throws is still counted.
                g_VideoTotalVisibleItems += 1
                thumbsHTML.Clear()
                ' width and height are switched to the thumbnail's own size while the image is
                ' written, then restored further down. Resetting them here puts each tile back on
                ' the display defaults.
                width = g_videoDisplayObject.thumbWidth
                height = g_videoDisplayObject.thumbHeight
                bIsHighlight = False
                bIsIsoView = False

                Dim currentID = videogrid_getRowDataByIndex(idx, "id")
                Dim thedirectoryName = videogrid_getRowDataByIndex(idx, "fullpath")
                Dim actualFileName = videogrid_getRowDataByIndex(idx, "filename")
                Dim atitle = videogrid_getRowDataByIndex(idx, "title")
                Dim length = videogrid_getRowDataByIndex(idx, "length")
                Dim duration As Integer = videogrid_getRowDataByIndex(idx, "duration")
                Dim checks = videogrid_getRowDataByIndex(idx, "checksum")
                Dim bkmks = videogrid_getRowDataByIndex(idx, "bookmarks")
                Dim dimensions = videogrid_getRowDataByIndex(idx, "width")
                Dim fdate = videogrid_getRowDataByIndex(idx, "filedate")
                Dim bkupdate = videogrid_getRowDataByIndex(idx, "addeddate")
                Dim size = videogrid_getRowDataByIndex(idx, "filesize")
                Dim ext = videogrid_getRowDataByIndex(idx, "extension")
                Dim kbps = videogrid_getRowDataByIndex(idx, "kbps")
                Dim views = videogrid_getRowDataByIndex(idx, "plays")
                Dim rating = videogrid_getRowDataByIndex(idx, "irating")
                Dim vidClips = videogrid_getRowDataByIndex(idx, "videoclips")
                Dim fps = videogrid_getRowDataByIndex(idx, "fps")
                ' The result controls the play overlay, the not-found overlay and whether an
                ' on-demand thumbnail is queued. It may be replaced by the second check below.
                Dim bFileExists As Boolean = doesMediaFileExist(thedirectoryName & actualFileName, True, False)
                Dim vidCategory = videogrid_getRowDataByIndex(idx, "category")
                Dim vidMPAA = videogrid_getRowDataByIndex(idx, "mpaa")

                Dim bSmallThumbVersion As Boolean = False

                '***VIDEO SELECTED? If it has already been viewed once to play
                If g_videoSelectedParams.Count > 0 AndAlso g_videoSelectedParams.ContainsKey(idx) Then
                    bIsHighlight = True
                End If

                '****VIDEO NAME or TITLE? Determine which one to show
                Dim vidName As String = thedirectoryName & actualFileName

                ' Overwritten on every pass, so after the loop it holds the ID of the last tile
                ' written.
                g_videoDisplayObject.lastPageID = currentID
                stripCharacters(vidName)

                '****ADD TO VISIBLEMEDIA LIST
                Dim currentIDSingle As String = currentID
                ' CInt throws on a non-numeric id, which ends the page through the outer Catch.
                Dim currentIDInt As Integer = CInt(currentIDSingle)
                ' Registers the tile under its numeric ID and the full path.
                g_VisibleMediaItems.addMediaItem(0, 0, currentIDInt, vidName)

                '****GETTING MEDIA THUMBNAIL
                Dim mythumbnailobject As myVideoThumbnailObject = g_VideoThumbnailTools.getMyThumbnailObject(vidName, currentIDSingle)

                '****determining thumbnail type
                Dim bPlaceholderThumbnail As Boolean = False

                '****IF MP3, GET DEFAULT SIZE BASED ON MP3 PNG/RESULT
                If isMP3File(vidName) Then
                    ' Runs before the thumbnail value is compared with the constants below, so the
                    ' comparisons see any change it makes.
                    doGetMP3Thumbnail(mythumbnailobject.thumbnail)
                End If

                '------------------------------
                '****IF there is no thumbnail, but the file is cached, check again skip caching check
                If mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
                    ' Repeats the existence check with the last argument True when no thumbnail is
                    ' known. This result replaces the first one for the rest of the tile.
                    bFileExists = doesMediaFileExist(thedirectoryName & actualFileName, True, True)

                End If

                '****IF CUSTOM SIZE
                If mythumbnailobject.isCustom Then  '//captured screen shots are the only custom size right now
                    ' Custom thumbnails carry their own pixel size. Other kinds fall back to the
                    ' MP3 image size or the display default.
                    twidth = mythumbnailobject.width
                    theight = mythumbnailobject.height

                    '****ELSE IF IS AN MPTHREE LOCAL IMAGE
                ElseIf mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Then
                    ' Receives twidth and theight to fill with the size of the local MP3 image.
                    doGetMP3ThumbnailDimensions(mythumbnailobject.thumbnail, twidth, theight, False)

                Else
                    twidth = width
                    theight = height

                End If

                ' Portrait handling is skipped when the bypass option is on and always for local
                ' MP3 images. Both operands of And are evaluated.
                If Not g_videoDisplayObject.chkBypassPortraitVideoThumbnails And Not mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Then
                    ' A thumbnail at least as tall as it is wide (square included) is treated as
                    ' portrait. Example: height 90 with ratio 1.5 gives a container width of 135 +
                    ' 5 = 140 px, and the tile is marked iso.
                    If theight >= twidth Then
                        vPageWidth = CInt(height * tRatio) + 5
                        bIsIsoView = True
                    Else
                        vPageWidth = CInt(width * tRatio)
                    End If
                Else
                    vPageWidth = CInt(width * tRatio)

                End If
                ' vWidth always uses the landscape default width. The details view and its 70%
                ' column widths are sized from it, not from vPageWidth.
                vWidth = CInt(width * tRatio)

                '/*----------ISOLATE SPAN-------------*/
                thumbsHTML.Append("<div class='item videoitem ezfp-isospc' ")
                ' data-position carries the grid index and data-id the video ID. These same two
                ' attributes recur on the inner elements.
                thumbsHTML.Append(" id='" & currentID & "_td' data-position='" & idx & "' data-id=" & currentID & ">")
                thumbsHTML.Append("<span id='" & currentID & "_target'></span>")

                '/*----------METADATA-------------*/
                thumbsHTML.Append("<div data-position='" & idx & "' data-id='" & currentID & "' class='mediaitem m" & currentID & "" & IIf(bIsHighlight = True, " mediaitemhighlight", "") & " hvitem " & IIf(videoPageView = 1, "ezvideoitem", "ezvideoitem-dtl") & " ezfp-hover-image-container' id='" & currentID & "_mvtable'>")

                '/*----------DUPLICATE CHECKBOX-------------*/
                '---- CHECKBOX ----
                If bFindVidDuplicates Then
                    ' In duplicate-finding mode a "keep this video" checkbox takes the place of
                    ' the normal selection checkbox.
                    thumbsHTML.Append("<span class='hh1 ezfp-dupe-chk'>")
                    thumbsHTML.Append("<img id='" & currentID & "_dupechk' class='cimg ezfp-dupecheck' title='Keep this video and delete its duplicates' src='../graphics/ezfp_checkbox_off.png'> ")
                    thumbsHTML.Append("Keep this video")
                    thumbsHTML.Append("</span>")
                Else
                    ' Non-iso tiles get an extra class on the selection checkbox. Iso tiles get
                    ' none.
                    thumbsHTML.Append(addSelectionCheckbox(If(bIsIsoView, "", "ezfp-selection-option-v"), "toggle selection"))

                End If

                '/*----------VIDEO THUMBNAIL-------------*/
                thumbsHTML.Append("<table style='border-spacing:0;' id='" & currentID & "_tbl' width=100% border=0><tr><td>")
                thumbsHTML.Append("<center>")

                ' The container height always comes from the default height plus 5. Its width is
                ' vPageWidth, and data-x records iso (1) or not (0).
                thumbsHTML.Append("<span id='ezfpvideo-" & currentID & "-container' class='ezfp-vimgc' style='position:relative; height:" & CInt(height * tRatio) + 5 & "px; width:" & vPageWidth & "px;' data-x=" & If(bIsIsoView, "'1'", "'0'") & " data-y='" & vPageWidth & "px'>")

                'Original Size   (at standard 100% thumbsize)
                width = twidth
                height = theight

                '/*----------PLAY TRIANGLE OVERLAY-------------*/
                '*Triangle Overlay Only if the File is for sure there, not checking World - we want to make sure that the Play Overlay will
                '....not show if the file is not there (ie network down)
                If bFileExists Then
                    thumbsHTML.Append("<span class=""ezfp-centerme cimg ezfp-media-opt ezfp-pv ezfp-vplay glyphicons glyphicons-play-button"" id=""" & currentID & "_img_overlay"">")
                    thumbsHTML.Append("</span>")

                End If

                '/*----------IMG SPAN CONTAINER WITH FILESIZe-------------*/
                If mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_PLACEHOLDER) Or mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_NONE) Then
                    bPlaceholderThumbnail = True
                End If

                thumbsHTML.Append("<span class='ezfp-media-img-container ezfp-container-video' id='ezfp-media-img-container-" & currentID & "'>")
                thumbsHTML.Append("<IMG class='ezfp-lazy cimg ezfp-video-img ezfp-hover-image mediaitem " & currentID & "" & IIf(bIsHighlight = True, " mediaitemhighlight", "") & "' id='" & currentID & "_img' ")

                '---------CREATE THE BASE IMAGE HTML (not variable)--------
                thumbsHTML.Append(" height=" & CInt(height * tRatio) & " width=" & CInt(width * tRatio) & " data-position='" & idx & "' data-id='" & currentID & "' ")

                '*****CREATE AND INJECT THE IMAGE HTML WITH THE SOURCE
                bSmallThumbVersion = If(CInt(width * tRatio) < 152, True, False)

                ' Cached copy path built from the ID. For ID 42 this is the cache folder plus
                ' \vcache\42.jpg, which is written to the page as EZFP_CACHE & "42.jpg" by the
                ' Replace calls.
                Dim oldNewName = ezfpCacheFolder & "\vcache\" & currentIDSingle & ".jpg"
                If bPlaceholderThumbnail Then
                    ' With no real thumbnail, any earlier cached jpg for this ID is deleted so the
                    ' lazy source below does not show an old image.
                    KillFiles(oldNewName, False)

                    If g_OnDemandVideoThumbnails Then
                        ' On-demand mode with the file present: the tile shows the placeholder,
                        ' and its lazy source points at the cached jpg path.
                        If bFileExists Then
                            thumbsHTML.Append(" data-original-src=""" & oldNewName.Replace(ezfpCacheFolder & "\vcache\", EZFP_CACHE) & """ src='" & EZFP_THUMBNAIL_PLACEHOLDER & "'>")
                            '****GET THE ON-DEMAND VIDEO THUMBNAIL
                            If Not ezfpVideoThumbnailObj.ContainsKey(currentIDInt) Then
                                Dim thumbnailVideoObject As myVideoThumbnailObject = mythumbnailobject
                                ' Resolves the thumbnail file name for the video. Its folder and
                                ' file name become thumbPath and thumbName of the request.
                                thumbnailVideoObject.thumbnail = g_VideoThumbnailTools.getVideoThumbnailNameById(thedirectoryName & actualFileName, currentIDSingle, False, False, False, False)
                                Dim ezfpMovieThumbObject = New movieThumbObject
                                ezfpMovieThumbObject.ID = currentIDInt
                                ezfpMovieThumbObject.updateSingle = False
                                ezfpMovieThumbObject.useMPC = False
                                ezfpMovieThumbObject.suppressMsg = True
                                ezfpMovieThumbObject.onlyifNeeded = True
                                ezfpMovieThumbObject.thumbPath = splitFileAndPath(thumbnailVideoObject.thumbnail, True)
                                ezfpMovieThumbObject.thumbName = splitFileAndPath(thumbnailVideoObject.thumbnail, False)
                                ezfpMovieThumbObject.movieName = thedirectoryName & actualFileName

                                ezfpMovieThumbObject.highRes = False
                                ezfpMovieThumbObject.processed = False

                                ' Queues the request with command 1 on the thumbnail worker.
                                ' suppressMsg and onlyifNeeded are set on the request.
                                doVideoThumbnailWorkerCommand(1, Nothing, currentIDInt, ezfpMovieThumbObject)

                            End If
                        Else
                            ' On-demand mode but the file is missing: both sources are NONE and no
                            ' request is queued.
                            thumbsHTML.Append(" data-original-src='" & EZFP_THUMBNAIL_NONE & "' src='" & EZFP_THUMBNAIL_NONE & "'>")
                        End If
                    Else
                        ' Without on-demand thumbnails, a refresh in progress shows the
                        ' placeholder. Otherwise NONE is shown directly. Both cases leave NONE as
                        ' the lazy source.
                        If bRefreshingMovies Then
                            thumbsHTML.Append(" data-original-src='" & EZFP_THUMBNAIL_NONE & "' src='" & EZFP_THUMBNAIL_PLACEHOLDER & "'>")
                        Else
                            thumbsHTML.Append(" data-original-src='" & EZFP_THUMBNAIL_NONE & "' src='" & EZFP_THUMBNAIL_NONE & "'>")
                        End If
                    End If
                Else
                    If mythumbnailobject.thumbnail.Equals(EZFP_THUMBNAIL_MP3_LOCAL) Or mythumbnailobject.useDefaultExisting Then
                        ' Local MP3 images and default existing thumbnails are written
                        ' HTML-encoded as the lazy source, with no cached copy involved.
                        thumbsHTML.Append(" data-original-src=""" & WebUtility.HtmlEncode(mythumbnailobject.thumbnail) & """ src=""" & EZFP_THUMBNAIL_PLACEHOLDER & """>")
                    Else
                        ' Both branches write the same img source. A missing cached jpg also
                        ' records a pending entry in g_videoThumbnailDict.
                        If Not File.Exists(oldNewName) Then
                            ' At most one entry per ID. It holds the video, the source thumbnail,
                            ' the cache target, the grid index, and both the native and scaled
                            ' sizes.
                            If Not g_videoThumbnailDict.ContainsKey(currentID) Then
                                Dim thumbobj As New videoThumbnailObject
                                thumbobj.videoname = thedirectoryName & actualFileName
                                thumbobj.thumbname = mythumbnailobject.thumbnail
                                thumbobj.newthumbname = oldNewName
                                thumbobj.movieID = currentID
                                thumbobj.idx = idx
                                thumbobj.width = width
                                thumbobj.height = height
                                thumbobj.twidth = CInt(width * tRatio)
                                thumbobj.theight = CInt(height * tRatio)
                                g_videoThumbnailDict.Add(currentID, thumbobj)
                            End If

                            thumbsHTML.Append(" data-original-src=""" & oldNewName.Replace(ezfpCacheFolder & "\vcache\", EZFP_CACHE) & """ src='" & EZFP_THUMBNAIL_PLACEHOLDER & "'>")

                        Else
                            thumbsHTML.Append(" data-original-src=""" & oldNewName.Replace(ezfpCacheFolder & "\vcache\", EZFP_CACHE) & """ src='" & EZFP_THUMBNAIL_PLACEHOLDER & "'>")

                        End If

                    End If

                End If

                ' Adds the not-found overlay using the latest existence result, under an element
                ' keyed m<ID>-vnf.
                doAddVideoNotFoundOverlay(bFileExists, thumbsHTML, "m" & currentID & "-vnf")

                ' Restores the display-default size for the remaining widths on this tile.
                width = g_videoDisplayObject.thumbWidth
                height = g_videoDisplayObject.thumbHeight

                'NOW PLAYING...for LightBox View so there is still a NOW PLAYING icon if it is currently playing
                Dim bShowNowPlaying = False
                If Not loadmore Then
                    ' NOW PLAYING shows only when this ID is the current movie and the player is
                    ' playing or paused. loadmore skips the check entirely.
                    If currentMovieID = currentID AndAlso (g_videoDisplayObject.getPlayState = WMPLib.WMPPlayState.wmppsPlaying Or g_videoDisplayObject.getPlayState = WMPLib.WMPPlayState.wmppsPaused) Then
                        bShowNowPlaying = True
                    End If

                End If

                thumbsHTML.Append("<span id='v" & currentID & "_np' class='ezfp-nowplaying" & If(bShowNowPlaying = True, " ezfp-visible'>NOW PLAYING", "'>") & "</span>")

                If g_videoDisplayObject.chkClipOverlay Then
                    ' "U" marks clips as not yet loaded. They are fetched for this row and the
                    ' returned value is used for the preview.
                    If vidClips.Equals("U") Then
                        vidClips = videogrid_doGetVideoClips(thedirectoryName, actualFileName, checks, currentID, idx, bkmks, False, True)
                    End If
                    thumbsHTML.Append(doGetVideoClipPreviewHTML(vidClips, "bm_", currentID, bkmks, True))
                End If

                '*****INFO BAND
                Dim dispName As String
                ' The extension is kept only when the always-show-extension option is on. A
                ' non-empty title replaces the file name when title display is enabled.
                dispName = If(g_videoDisplayObject.chkAlwaysShowMediaExtension, Path.GetFileName(vidName), Path.GetFileNameWithoutExtension(vidName))
                If atitle <> "" AndAlso g_videoDisplayObject.displayVideoTitle Then
                    dispName = atitle

                End If

                addHDIconToVideo(thumbsHTML, idx, currentIDSingle, False, "", "")

                addDurationToVideo(thumbsHTML, currentIDSingle, length, False, "", "", False)
                '----------
                thumbsHTML.Append("<div class='ezfp-btband-video" & If(bSmallThumbVersion, "-vt", "") & "' id='v" & currentIDSingle & "_div_band'>")

                thumbsHTML.Append("<span class='ezfp-hoveroptions ezfp-imageoptions" & If(bSmallThumbVersion, "-vt", "") & "' id='v" & currentIDSingle & "_info'>")
                ' The details icon is hidden when videoPageView is 2. Otherwise it is shown block
                ' for small tiles and inline-block for others.
                thumbsHTML.Append("<span style='" & If(videoPageView = 2, "display:none;", "display:" & If(bSmallThumbVersion, "block", "inline-block") & ";") & "' class='glyphicons glyphicons-show-thumbnails-with-lines cimg ezfp-vdetails ezfp-options-icon" & If(bSmallThumbVersion, "-b", "-r") & "'></span>")

                thumbsHTML.Append("<span title='lightbox view' class='glyphicons glyphicons-more-items flip cimg ezfp-vthumbnail ezfp-options-icon" & If(bSmallThumbVersion, "-b", "-r") & "'></span>")

                thumbsHTML.Append("<span title='show video info, add tags, view cast' class='glyphicons glyphicons-info-sign cimg ezfp-vinfo ezfp-options-icon" & If(bSmallThumbVersion, "-b", "-r") & "'></span>")
                thumbsHTML.Append("<span title='show scenes' class='glyphicons glyphicons-show-thumbnails cimg ezfp-vthumbnail-sheet ezfp-options-icon" & If(bSmallThumbVersion, "-b", "-r") & "'></span>")
                ' The watch-later state comes from one flag on g_videoDisplayObject rather than
                ' from the row, so every tile on the page gets the same title, highlight and
                ' data-wl value.
                thumbsHTML.Append("<span title='" & If(g_videoDisplayObject.watchlater, "remove from watch later", "add to watch later") & "' class='" & If(g_videoDisplayObject.watchlater, "ezfp-options-highlight ", "") & "glyphicons glyphicons-clock cimg ezfp-watch-later ezfp-options-icon" & If(bSmallThumbVersion, "-b", "-r") & "' id='v" & currentIDSingle & "_wl' data-wl='" & If(g_videoDisplayObject.watchlater, "1", "0") & "'></span>")

                thumbsHTML.Append("</span>")
                thumbsHTML.Append("</div>")
                ' Hover overlay, passing videoThumbnailPreview converted to Boolean.
                thumbsHTML.Append(addHoverOverlay("", CBool(videoThumbnailPreview), ""))

                ' These closing tags end, in order, the image container, the video container, the
                ' centering, the cell and the thumbnail table.
                thumbsHTML.Append("</span>") 'end media-img-container
                thumbsHTML.Append("</span>") 'end video container
                thumbsHTML.Append("</center>")
                thumbsHTML.Append("</td>")
                thumbsHTML.Append("</tr></table>")

                '/*----------MEDIA INFO-------------*/
                thumbsHTML.Append("<table border=0 width=100%><tr>")
                ' totalrows stays 1 here, so page 3 gives the class ezrow31 on every tile of that
                ' page.
                thumbsHTML.Append("<td class='ezdynamic ezrow" & page & totalrows & "' style='vertical-align:top;'>")
                thumbsHTML.Append("<div class='ezfpisovideo " & If(videoPageView = 1, "ezfpisocontainer-collapsed", "ezfpisocontainer-expanded") & "'>")
                thumbsHTML.Append("<div id='" & currentIDSingle & "_mv'>")
                '/*----------NAME-------------*/
                thumbsHTML.Append("<div id=""" & currentIDSingle & "_mn"" title=""" & WebUtility.HtmlEncode(vidName) & IIf(atitle.Length > 0, "&#013;&#013;" & WebUtility.HtmlEncode(atitle), "") & """ class=""ezfp-editable ezfpvideoname mediaitemtext m" & currentIDSingle & "" & IIf(bIsHighlight = True, " mediaitemtexthighlight", "") & " " & If(bIsIsoView, "", "videotitlelink ") & "ezfp-video-displayname"" style=""width:" & vPageWidth & "px;"" " &
                    "data-position=""" & idx & """ data-id=""" & currentIDSingle & """ data-type=""0"">" & WebUtility.HtmlEncode(dispName) & "</div>") '/*ADDED videotitlelink for Row view*/

                thumbsHTML.Append("</div>") 'end _mv

                '-----PAGECACHE = LARGE and IS ISOMETRIC - display the media info to the right of the image
                thumbsHTML.Append("<div class='thumbview' style='display:" & IIf(videoPageView = 1, "inline-block", "none") & "; width:" & vPageWidth & "px; white-space: nowrap; overflow:hidden; text-overflow: ellipsis;'>")
                thumbsHTML.Append("<span class='ezfp-vam'>")
                '---VIDEO ISO RATING---
                For i = 1 To 5
                    thumbsHTML.Append("<span class='ezrating " & getRatingClass(i, rating) & "' id='t" & currentIDSingle & "_img" & i & "' data-x='" & i & "'></span>")
                Next
                thumbsHTML.Append("</span>") 'end ezfp-vam
                '----VIDEO ISO DATE
                thumbsHTML.Append("<span class='ezfp_" & currentIDSingle & "_filedate ezfp-tviewdata mediaitemtext m" & currentIDSingle & "" & IIf(bIsHighlight = True, " mediaitemtexthighlight", "") & "'>" & CType(fdate, Date).ToShortDateString & "</span>")
                '----VIDEO ISO MPAA
                thumbsHTML.Append("<span class='" & If(vidMPAA.Length > 0, "mpaa ", "") & "ezfp-tviewdata mediaitemtext m" & currentIDSingle & "" & IIf(bIsHighlight = True, " mediaitemtexthighlight", "") & "' id='mpaa_" & currentIDSingle & "'>" & WebUtility.HtmlEncode(vidMPAA) & "</span>")

                thumbsHTML.Append("</div>") '.thumbview
                thumbsHTML.Append("</div>") 'end ezfpisovideo
                thumbsHTML.Append("</td>")
                thumbsHTML.Append("</tr></table>")

                '************DETAILS VIEW************
                thumbsHTML.Append("<div class='detailsview ezfpadvancedinfo mediaitemtext m" & currentIDSingle & If(bIsHighlight = True, " mediaitemtexthighlight", "") & "' id='" & currentIDSingle & "_adv' style='display:" & If(videoPageView = 2, "block", "none") & "; width:" & vWidth & "px;'>")
                thumbsHTML.Append("<table class='tbmedia-details'>")
                '-FILENAME
                thumbsHTML.Append("<tr class='ezfp-dfilename' style='display:" & If(vfields.Contains("Filename"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Filename" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='eznowraphidden' title=""" & WebUtility.HtmlEncode(actualFileName) & """ id='ezfp_" & currentIDSingle & "_filename' style='width:" & CInt(vWidth * 0.7) & "px;'>" & WebUtility.HtmlEncode(actualFileName) & "</div></td></tr>")
                '-TITLE
                thumbsHTML.Append("<tr class='ezfp-dtitle' style='display:" & If(vfields.Contains("Title"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Title" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='eznowraphidden' title=""" & WebUtility.HtmlEncode(atitle) & """ id='ezfp_" & currentIDSingle & "_title' style='width:" & CInt(vWidth * 0.7) & "px;'>" & If(atitle.Length = 0, "&nbsp;", WebUtility.HtmlEncode(atitle)) & "</div></td></tr>")
                '-PATH
                thumbsHTML.Append("<tr class='ezfp-dpath' style='display:" & If(vfields.Contains("Path"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Path" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div title=""show videos in: " & WebUtility.HtmlEncode(thedirectoryName) & """ class='mediaitemtextlink m" & currentIDSingle & "" & IIf(bIsHighlight = True, " mediaitemtexthighlight", "") & " mediaitemlayout ezfpvpath' style='width:" & CInt(vWidth * 0.7) & "px;'>" & WebUtility.HtmlEncode(thedirectoryName) & "</div></td></tr>")
                '-CATEGORY
                thumbsHTML.Append("<tr class='ezfp-dcategory' style='display:" & If(vfields.Contains("Category"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Category" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span title=""show category: " & WebUtility.HtmlEncode(vidCategory) & """ class='mediaitemtextlink m" & currentIDSingle & "" & IIf(bIsHighlight = True, " mediaitemtexthighlight", "") & " mediaitemlayout ezfpvcategory' style='width:" & CInt(vWidth * 0.7) & "px;'>" & WebUtility.HtmlEncode(vidCategory) & "</span></td></tr>")
                '-DATE
                thumbsHTML.Append("<tr class='ezfp-ddate' style='display:" & If(vfields.Contains("Date"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Date" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span class='ezfp_" & currentIDSingle & "_filedate'>" & CType(fdate, Date).ToShortDateString & "</span></td></tr>")

                ' Filesize, Kbps, Views and Length are written as read, without HTML encoding.
                thumbsHTML.Append("<tr class='ezfp-dfilesize' style='display:" & If(vfields.Contains("Filesize"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Filesize" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & size & "</td></tr>")
                thumbsHTML.Append("<tr class='ezfp-dtype' style='display:" & If(vfields.Contains("Type"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Type" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & WebUtility.HtmlEncode(ext) & "</td></tr>")
                thumbsHTML.Append("<tr class='ezfp-ddimensions' style='display:" & If(vfields.Contains("Dimensions"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Dimensions" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & If(dimensions.Length > 0, dimensions, "&nbsp;") & "</td></tr>")
                '-KBPS
                thumbsHTML.Append("<tr class='ezfp-dkbps' style='display:" & If(vfields.Contains("Kbps"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Kbps" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & kbps & "</td></tr>")

                '-FPS
                thumbsHTML.Append("<tr class='ezfp-dfps' style='display:" & If(vfields.Contains("Fps"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Fps" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span id='fps" & currentIDSingle & "'>" & If(fps.Length > 0, Format(CDbl(fps), "#.00"), "&nbsp;") & "</span></td></tr>")

                '-VIEWS
                thumbsHTML.Append("<tr class='ezfp-dviews' style='display:" & If(vfields.Contains("Views"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Views" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span id='" & currentIDSingle & "_vw'>" & views & "</span></td></tr>")
                thumbsHTML.Append("<tr class='ezfp-dlength' style='display:" & If(vfields.Contains("Length"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Length" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & length & "</td></tr>")

                ' The playlists cell is written empty, holding only a non-breaking space, under
                ' the ID <ID>_playlists.
                thumbsHTML.Append("<tr class='ezfp-dplaylists' style='display:" & If(vfields.Contains("Playlists"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Playlists" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='playlistdetails scrolltheme' style='width:" & CInt(vWidth * 0.7) & "px;' id='" & currentIDSingle & "_playlists'>&nbsp;</div></td></tr>")
                '-MPAA
                thumbsHTML.Append("<tr class='ezfp-dmpaa' style='display:" & If(vfields.Contains("MPAA"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>MPAA" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span id='mpaa_d" & currentIDSingle & "'" & If(vidMPAA.Length > 0, " class='mpaa'", "") & ">" & If(vidMPAA.Length > 0, WebUtility.HtmlEncode(vidMPAA), "&nbsp;") & "</span></td></tr>")
                '-RATING
                thumbsHTML.Append("<tr class='ezfp-drating' style='display:" & If(vfields.Contains("Rating"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Rating" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>")
                For i = 1 To 5
                    ' Same star markup as the thumb view, with a d prefix on the IDs.
                    thumbsHTML.Append("<span class='ezrating " & getRatingClass(i, rating) & "' id='d" & currentIDSingle & "_img" & i & "' data-x='" & i & "'></span>")
                Next
                thumbsHTML.Append("</td></tr>")
                '--------------------------------------------------------------------------------------
                '-TAGS
                thumbsHTML.Append("<tr class='ezfp-dtags' style='display:" & If(vfields.Contains("Tags"), "table-row", "none") & ";'><td class='ezfp-mdl' valign='top' width='30%'>Tags" & EZFP_SEP)
                thumbsHTML.Append(doCreateAddTag("", "add tag"))
                thumbsHTML.Append(doCreateEditTagsViaInfo("", "", "edit tags"))
                thumbsHTML.Append("</td><td style='vertical-align:top;'>")
                ' The tags and cast containers are written empty. Only their IDs and data-app
                ' values (_tags, _cast) tell them apart.
                thumbsHTML.Append("<div class='advanced_tags scrolltheme ezfp-tag-details' id='" & currentIDSingle & "_tags' data-app='_tags'>")
                thumbsHTML.Append("</div>")
                thumbsHTML.Append("</td></tr>")

                '-CAST
                thumbsHTML.Append("<tr class='ezfp-dcast' style='display:" & If(vfields.Contains("Cast"), "table-row", "none") & ";'>")
                thumbsHTML.Append("<td class='ezfp-mdl' valign='top' width='30%'>Cast" & EZFP_SEP)
                thumbsHTML.Append(doCreateAddTag("", "add cast"))
                thumbsHTML.Append(doCreateEditTagsViaInfo("", "", "edit cast"))
                thumbsHTML.Append("</td><td style='vertical-align:top;'>")
                thumbsHTML.Append("<div class='ezfp-mdc advanced_tags scrolltheme ezfp-tag-details' id='" & currentIDSingle & "_cast' data-app='_cast'>")
                thumbsHTML.Append("</div>")
                thumbsHTML.Append("</td></tr>")

                thumbsHTML.Append("</table>")

                ' These closing tags end, in order, the details view, the media item and the outer
                ' item.
                thumbsHTML.Append("</div>") 'end detailsview
                thumbsHTML.Append("</div>")  'end mvtable
                thumbsHTML.Append("</div>")  'end item

                '/*----------ADD THE THUMBNAILS_HTML TO THE PAGE-------------*/
                vPageHTML.Append(thumbsHTML.ToString)
                idx += 1
                ' Stops early at the last grid row or when the background loader is cancelled. A
                ' cancelled page therefore holds only the tiles written so far.
                If idx >= g_videoGridTotalItems OrElse bgwLoadVideoPage.CancellationPending Then Exit For

            Next
        Catch ex As Exception
        End Try
    End Sub

#End Region


#End Region

End Class
