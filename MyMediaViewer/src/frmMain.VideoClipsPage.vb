' Builds the HTML for the video clips page from clip rows in a SQL Server Compact database, writes
' it to temp files and loads it into embedded browsers. doGenerateVideoClipsPage runs the clip
' query and builds one page template holding placeholder tokens such as [EMBED1]. It then fills
' the tokens two ways: a lean page for the player form's browser, and a full page with header and
' left content for the main browser. Navigation waits pump DoEvents while the shared bWebWait flag
' stays true. The shared g_VideoClipvideoProps picks either one video's clips or search results,
' and the three helpers emit a clip-count preview, a scene tile and a centered play icon.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Web Browser Objects"

#End Region

#Region "Generate the Video Clips page"
    ''' <summary>
    ''' bGenerateForMainVideoOnly builds only the player-form page and skips the display toggles,
    ''' status text, window title, left content and main-browser navigation; isCreatingClip makes
    ''' the method also block until the player browser's load clears bWebWait. A checksum equal to
    ''' "EZFPSHOWCLIPS" switches to search mode, where each row supplies its own video data instead
    ''' of g_VideoClipvideoProps.
    ''' </summary>
    Public Sub doGenerateVideoClipsPage(Optional bGenerateForMainVideoOnly As Boolean = False, Optional isCreatingClip As Boolean = False)
        Dim vPageHTML As New Text.StringBuilder
        Dim vPageHTML2 As New Text.StringBuilder
        Dim vPageContent As New Text.StringBuilder
        Dim bHasResults As Boolean = False
        ' Keyed by the clip id as a string, so a clip whose id repeats in the result set is
        ' rendered only once.
        Dim dupList As New Microsoft.VisualBasic.Collection
        ' Static, so the value survives between calls; it records whether the last generated page
        ' had any clip rows.
        Static bLastVideoClipPageHasClips As Boolean = False

        Dim cBorder As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 70, True)
        Dim sBorderColor As String = ColorTranslator.ToHtml(cBorder)


        If Not bGenerateForMainVideoOnly Then
            Call doToggleWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips)
            If frmMediaInfo.Visible Then frmMediaInfo.Hide()
        End If

        g_bypassKeyboardShortcuts = False

        Call doResetVideoClipObject()
        Call doInitGlobalVideoSettings()

        isVideoBlankPage = False

        If Not bGenerateForMainVideoOnly Then Call displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

        Using sqlConnection1 As New SqlCeConnection

            ' Uses the store connection string behind the entity connection, so this plain ADO
            ' command opens the same database the entity model uses.
            sqlConnection1.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Dim sql As String = ""

            sql = generateVideoClipSQL(False)

            Using cmd As New SqlCeCommand(sql, sqlConnection1)

                ' Search mode binds no parameter; otherwise exactly one of @checksum or @videoid
                ' is bound, and the SQL from generateVideoClipSQL must name the same parameter or
                ' the command fails.
                If Not g_VideoClipvideoProps.checksum.Equals("EZFPSHOWCLIPS") Then
                    If bEZFPChecksum Then
                        cmd.Parameters.Add("@checksum", SqlDbType.NVarChar, 32).Value = g_VideoClipvideoProps.checksum
                    Else
                        cmd.Parameters.Add("@videoid", SqlDbType.Int, 4).Value = g_VideoClipvideoProps.ID
                    End If
                End If

                sqlConnection1.Open()
                ' ExecuteResultSet returns a SqlCeResultSet, read here through its data reader
                ' members; HasRows is tested below before the Read loop starts.
                Using reader As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)


                    vPageHTML.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", False, False, "", True, "maincontainer", False, 0, False, 0, False, False, False, False, False, False, False, True, False, False, False, False, True, False, True, False))
                    doAddMatchHeightJQueryPlugin(vPageHTML)
                    vPageHTML.Append("</head><BODY class='ezfp-body-main'>")

                    vPageHTML.Append(doAddScrollToTopSpan())

                    doAddDisplayOptionsPanel(vPageHTML, 2, -1, True, True, bGenerateForMainVideoOnly)

                    ' Placeholder for the top of the page; it is filled with a plain anchor in the
                    ' player variant and with the header markup from vPageHTML2 in the main
                    ' variant.
                    vPageHTML.Append("[EMBED1]")

                    ' The header goes into its own builder because only the main-browser page
                    ' receives it, through the [EMBED1] replacement.
                    Call doGenerateVideoHeader(vPageHTML2, 2, False, _
                                       IIf(g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS", "Video Clip Search Results", "Video Clips"), False, False, False)
                    vPageHTML2.Append("<div class='headerpagediv'>")

                    vPageHTML2.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                    vPageHTML2.Append("<td width='25%'>")

                    ' These two wrapper divs open only for IEVersion 9 or later and are closed
                    ' under the same test further down; the two conditions must stay identical or
                    ' the markup is left unbalanced.
                    If IEVersion >= 9 Then
                        vPageHTML2.Append("<div style='position:relative;'>")
                        vPageHTML2.Append("<div class='ezfpleftheader'>")
                    End If

                    Dim vidTitle As String
                    vidTitle = IIf(g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS", "Video Clip Search Results", g_VideoClipvideoProps.fileName)
                    vPageHTML2.Append("<span title=""" & System.Net.WebUtility.HtmlEncode(vidTitle) & """ class='ezfpheadertitle'>")

                    ' The window title is updated only when the full page is built, so a
                    ' player-only refresh leaves it untouched.
                    If Not bGenerateForMainVideoOnly Then Call doSetApplicationTitle(vPageHTML2, vidTitle, False, "", 70)

                    vPageHTML2.Append("</span>")

                    Call doUpdateSelectedMediaDisplay(mediaTypes.clips, True)

                    If IEVersion >= 9 Then
                        vPageHTML2.Append("</div>")
                        vPageHTML2.Append("</div>")
                    End If
                    vPageHTML2.Append("</td>")

                    vPageHTML2.Append("<td width='50%' class='cell-center'>")
                    vPageHTML2.Append("</td>")


                    vPageHTML2.Append("<td width='25%'>")

                    vPageHTML2.Append("</td>")
                    vPageHTML2.Append("</tr></table>")
                    vPageHTML2.Append("</div>")


                    ' Left-side content is built only for one video's clips on the full page; in
                    ' search mode the clip column takes the full width instead.
                    If g_VideoClipvideoProps.checksum <> "EZFPSHOWCLIPS" And Not bGenerateForMainVideoOnly Then Call doGenerateVideoClipsLeftContent(vPageContent)

                    ' [EMBED4] becomes the container's top margin, empty in the player variant and
                    ' a pixel margin in the main variant.
                    vPageHTML.Append("<div style=""" & "[EMBED4]" & "margin-left:auto; margin-right:auto;"" id=""maincontainer"" >")
                    vPageHTML.Append("<span id='top'></span>")

                    vPageHTML.Append("<div class=""container-fluid""> ")
                    vPageHTML.Append("    <div class=""row""> ")
                    ' [EMBEDLEFTCONTENT] receives the left panel and [EMBED2] the Bootstrap column
                    ' class, so the column width follows from whether a left panel is present.
                    vPageHTML.Append("      [EMBEDLEFTCONTENT]")
                    vPageHTML.Append("      <div class=""[EMBED2] ezfp-clip-containers"">")

                    ' With no rows, search mode shows a "No video clips found" notice, while
                    ' single-video mode shows a link that calls
                    ' window.external.launchBookmarkPlayer in the host.
                    If Not reader.HasRows Then
                        bHasResults = False
                        bLastVideoClipPageHasClips = False

                        If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                            vPageHTML.Append("<br><br><center><span class='hh5bold' >No video clips found</span><br>")
                            vPageHTML.Append("</center>")
                        Else
                            vPageHTML.Append("<div id=""nobookmarks"" style=""margin-top:8px;"">")
                            vPageHTML.Append("<span style=""margin-left:15px;"" class=""hh2bold"">Use the <a href='#' style='text-decoration:underline !important;' onclick='window.external.launchBookmarkPlayer()'>RenreTec Media Player</a> to create clips</span>")
                            vPageHTML.Append("</div>")
                        End If
                    Else
                        bLastVideoClipPageHasClips = True
                        bHasResults = True
                    End If

                    vPageHTML.Append("<div style='margin-left:auto; margin-right:auto;' id='container'>") 'start of all page content

                    ' Every row becomes one tile through createBookmarkItem. In search mode the
                    ' video id, path and file name come from the row and an empty string goes in
                    ' the sixth argument; otherwise they come from g_VideoClipvideoProps. Example:
                    ' rows with ids 5, 5, 7 give two tiles, because the second 5 fails the
                    ' Contains test.
                    While reader.Read
                        If Not dupList.Contains(CStr(reader("id"))) Then
                            ' The Contains test above is required, because adding an existing key
                            ' to a Collection throws.
                            dupList.Add(reader("id"), CStr(reader("id")), Nothing, Nothing)
                            If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                                Call createBookmarkItem(vPageHTML, _
                                                        CInt(reader("id")), _
                                                        CInt(reader("videoid")), _
                                                        CStr(reader("vfullpath")), _
                                                        CStr(reader("vfilename")), _
                                                        "", _
                                                        CInt(reader("starttime")), _
                                                        CInt(reader("endtime")), _
                                                        reader("description").ToString, _
                                                        reader("checksum").ToString, _
                                                        False)
                            Else
                                Call createBookmarkItem(vPageHTML, _
                                                        CInt(reader("id")), _
                                                        g_VideoClipvideoProps.ID, _
                                                        g_VideoClipvideoProps.fullpath, _
                                                        g_VideoClipvideoProps.fileName, _
                                                        g_VideoClipvideoProps.checksum, _
                                                        CInt(reader("starttime")), _
                                                        CInt(reader("endtime")), _
                                                        reader("description").ToString, _
                                                        reader("checksum").ToString, _
                                                        False)
                            End If
                        End If
                    End While

                    dupList.Clear()

                    ' [EMBED6] and [EMBED8] become the JavaScript literals false and true in both
                    ' variants.
                    vPageHTML.Append("<script type='text/javascript'>")
                    vPageHTML.Append(" var isEmbedPlayer = [EMBED6];")
                    vPageHTML.Append("var ezfpalwaysplayvideo = [EMBED8];")
                    vPageHTML.Append(" var ezfpDragging = false;")

                    ' Isotope calls this after each layout; with smooth scrolling on it resizes
                    ' the scroll plugin, so the scrollbar tracks the new content height.
                    vPageHTML.Append("function doLayoutComplete(){")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        vPageHTML.Append("  $('#maincontainer').getNiceScroll().resize();")
                    End If
                    vPageHTML.Append("}")

                    ' Re-reads each .item's sort data and re-lays out the grid after a 1000 ms
                    ' delay; the page-ready script calls it once.
                    vPageHTML.Append("function myloadedComplete(){")
                    vPageHTML.Append(" setTimeout(function(){ ")
                    vPageHTML.Append("  $('#container').isotope('updateSortData', $('.item') ); ")
                    vPageHTML.Append("  $('#container').isotope('reLayout');")
                    vPageHTML.Append(" }, 1000);")
                    vPageHTML.Append("}")

                    ' clipsPageView 2 stacks tiles in a single straightDown column; any other
                    ' value uses masonry on a 10px column grid. The starttime sort key is parsed
                    ' base 10 from each tile's data-starttime attribute.
                    vPageHTML.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', " & If(clipsPageView = 2, "layoutMode: 'straightDown'", "masonry: {columnWidth: 10}") & ", ")
                    vPageHTML.Append("  getSortData : {")
                    vPageHTML.Append("    starttime : function ( $elem ) {")
                    vPageHTML.Append("      return parseInt( $elem.attr('data-starttime'), 10 );")
                    vPageHTML.Append("    }")
                    vPageHTML.Append("  }")
                    vPageHTML.Append("}); ")

                    ' Removes every tile among the filtered atoms whose data-id equals the given
                    ' id, so the grid reflows without a full page rebuild.
                    vPageHTML.Append("function removeIsotopeItem(id){")
                    vPageHTML.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                    vPageHTML.Append("$sortedItems.each(function(){")
                    vPageHTML.Append("  if (id == $(this).attr('data-id')){")
                    vPageHTML.Append("      $('#container').isotope( 'remove', $(this) );")
                    vPageHTML.Append("  }")
                    vPageHTML.Append("});}")

                    vPageHTML.Append("</script>")
                    ' These five closing tags match the five divs opened from maincontainer
                    ' through container; a new wrapper above needs its own close here.
                    vPageHTML.Append("</div>") 'close pageContainer div

                    'close the main page container div tag
                    vPageHTML.Append("</div>")
                    vPageHTML.Append("</div>")

                    'close main container formatting and bodytags
                    vPageHTML.Append("</div>")
                    vPageHTML.Append("</div>")

                    Call doAddVideoPageMenuClickEventHandlers(vPageHTML, False)
                    Call doAddHeaderMenuEvents(vPageHTML, False)
                    Call doAddPageNavEvents(vPageHTML, False)

                    ' On document ready: equalize column heights, lay out the grid, schedule the
                    ' delayed relayout, block text selection and, with smooth scrolling on, attach
                    ' the scroll plugin to #maincontainer.
                    vPageHTML.Append("<script type='text/javascript'>")
                    vPageHTML.Append("$(document).ready(function() { ")
                    vPageHTML.Append("$('.ezfp-clip-containers').matchHeight(); ")
                    vPageHTML.Append(" $('#container').isotope('reLayout'); ")
                    vPageHTML.Append(" myloadedComplete(); ")
                    vPageHTML.Append(" $('body').disableSelection();")
                    If frmSettings.chkSmoothScrolling.Checked Then Call addNiceScrollParams(vPageHTML, "#maincontainer", True, False, False, -1, 10000, -1, "")
                    vPageHTML.Append(" });")

                    Call doAddResizeEvent(vPageHTML, False, True, True)
                    Call doAddSelectable(vPageHTML, mediaTypes.clips, True)
                    Call doAddClipEvents(vPageHTML, 0)

                    ' Delegated handlers on body also apply to tiles added later. The video id is
                    ' baked into the script at generation time, so every tile uses
                    ' g_VideoClipvideoProps.ID, including in search mode.
                    vPageHTML.Append("  $('body').on('mouseover', 'span.ezfp-videoclip-main', function(){ ")
                    vPageHTML.Append(" var mid = '" & g_VideoClipvideoProps.ID & "'; ")
                    vPageHTML.Append(" $('#v' + mid + '_div_band').css('display','inline');  ")
                    vPageHTML.Append(" $('#v' + mid + '_durdiv').css('background', 'none');  ")
                    vPageHTML.Append("  }).on('mouseout', 'span.ezfp-videoclip-main', function(){ ")
                    vPageHTML.Append(" var mid = '" & g_VideoClipvideoProps.ID & "'; ")
                    vPageHTML.Append(" $('#v' + mid + '_div_band').css('display','none');  ")
                    vPageHTML.Append(" $('#v' + mid + '_durdiv').css('background', 'url(../graphics/black75.png)');  ")
                    vPageHTML.Append("  }).on('click', '.ezfp-showinfo', function(){ ")
                    ' window.external calls into the host form's scripting object; the edit-tags
                    ' handler passes an extra third argument of 2.
                    vPageHTML.Append("      window.external.doVideoPlaylistClipInfo(" & g_VideoClipvideoProps.ID & ", 3); ")
                    vPageHTML.Append("  }).on('click', 'span.ezfp-edit-tags', function(){ ")
                    vPageHTML.Append("      window.external.doVideoPlaylistClipInfo(" & g_VideoClipvideoProps.ID & ", 3, 2); ")
                    vPageHTML.Append("  }); ")
                    Call doAddTagEventListeners(vPageHTML, True, "", "", True, "_mvtable")
                    Call doAddPlaylistLinkEventListeners(vPageHTML, True)


                    vPageHTML.Append("</script>")
                    vPageHTML.Append("</body></html>")

                    ' Player variant: a top anchor in place of the header, no left panel,
                    ' full-width col-xs-12, no top margin, and [EMBED5] set to none.
                    QuickWriteFile(LocalAppDataTempFolder & "\ezfpclips.htm", vPageHTML.ToString.Replace("[EMBED1]", "<a name='top'></a>").Replace("[EMBEDLEFTCONTENT]", "").Replace("[EMBED2]", "col-xs-12").Replace("[EMBED4]", "").Replace("[EMBED5]", "none").Replace("[EMBED6]", "false").Replace("[EMBED8]", "true"), False, False)
                    ' Main variant: header markup, left panel unless in search mode, col-xs-9
                    ' beside the panel (col-xs-12 in search mode), and a top margin of 53px when
                    ' IEVersion is 7 or lower, else 73px. Example: IEVersion 9 gives
                    ' "margin-top:73px;".
                    QuickWriteFile(LocalAppDataTempFolder & "\vidclips.htm", vPageHTML.ToString.Replace("[EMBED1]", vPageHTML2.ToString).Replace("[EMBEDLEFTCONTENT]", If(g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS", "", vPageContent.ToString)).Replace("[EMBED2]", If(g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS", "col-xs-12", "col-xs-9")).Replace("[EMBED4]", "margin-top:" & IIf(IEVersion <= 7, "53", "73") & "px;").Replace("[EMBED5]", "inline").Replace("[EMBED6]", "false").Replace("[EMBED8]", "true"), False, False)

                    ' The flag is raised before Navigate, and the loop below spins on DoEvents
                    ' until it turns false again.
                    If isCreatingClip Then bWebWait = True

                    frmEmbeddedWMP.WebBrowser3.Navigate(LocalAppDataTempFolder & "\ezfpclips.htm")

                    If isCreatingClip Then
                        Do While bWebWait
                            Call DoEvents(False)
                        Loop
                    End If

                    ' Full page only: masks the main browser, loads vidclips.htm, waits on
                    ' bWebWait, then forces an Isotope relayout once the document is present.
                    If Not bGenerateForMainVideoOnly Then
                        Call doMaskDisplayForNavigate(WebBrowser3, pnlVideoWeb, Me, swipeVideoWeb, -1)
                        bWebWait = True
                        WebBrowser3.Navigate(LocalAppDataTempFolder & "\vidclips.htm")

                        Do While bWebWait
                            Call DoEvents(False)
                        Loop

                        Call execJSScript(WebBrowser3, "$('#container').isotope('reLayout');", False)
                    End If
                End Using
            End Using

            sqlConnection1.Close()
        End Using

        bShowingPlaylist = False

        If Not bGenerateForMainVideoOnly Then
            frmEmbeddedWMP.doSetRotateInterval("", 0, True)
        End If

        ' Clip-creation controls on the player are re-enabled in both modes once the page is
        ' built.
        frmEmbeddedWMP.cbCreateVideoClip.Enabled = True
        frmEmbeddedWMP.chkStartTime.Enabled = True
        frmEmbeddedWMP.chkEndTime.Enabled = True
        frmEmbeddedWMP.doToggleVideoSceneClipButtons(True, False)

        vPageHTML.Clear()
        vPageHTML2.Clear()

        vPageHTML = Nothing
        vPageHTML2 = Nothing

        ' The mode flags are set as opposites; the background worker starts with the video id only
        ' when it is idle, so a call made while it is busy does not restart it.
        If Not bGenerateForMainVideoOnly Then
            WebBrowser1.Visible = False
            WebBrowser3.Visible = True
            bShowingVideoClips = True
            bShowingClipsForVideoOnly = False
            If Not bgwVideoClips.IsBusy Then bgwVideoClips.RunWorkerAsync(g_VideoClipvideoProps.ID)
            Call updateStatusStrip(0, False, "")
        Else
            bShowingClipsForVideoOnly = True
            bShowingVideoClips = False
            ' Player-only mode: when clips were found and the video has no scenes, the player is
            ' switched with doToggleVideoScenesClips(2, True).
            If (bHasResults AndAlso Not doesVideoHaveScenes(g_VideoClipvideoProps.ID)) Then frmEmbeddedWMP.doToggleVideoScenesClips(2, True)
        End If
        Call displayStatus("", False, -1, False)

    End Sub

    ''' <summary>
    ''' Counts a video's clips in start-time order and renders a thumbnail for the first row whose
    ''' image file exists, trying later rows until one succeeds. When resizeClipThumb returns
    ''' EZFP_THUMBNAIL_NONE_LOCAL, it rebuilds the thumbnail from the row's fields and retries,
    ''' ignoring any error. The count header is prepended, so a video with no clips returns an empty
    ''' string.
    ''' </summary>
    Private Function getBookmarkPreviewImgs(ID As Integer) As String
        Dim vPageHTML As New Text.StringBuilder
        ' Preview size is 15 percent of the video thumbnail size, scaled by the videos page
        ' thumbSize percentage. Example: thumbWidth 320 gives 48, and thumbSize 150 gives a 72px
        ' image width.
        Dim bookmarkscalingAdj As Double = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos).thumbSize / 100
        Dim bookmarkWidth As Integer = CInt(g_videoDisplayObject.thumbWidth * 0.15)
        Dim bookmarkHeight As Integer = CInt(g_videoDisplayObject.thumbHeight * 0.15)
        Dim thumbname As String
        Dim cleanthumb As String
        Dim sqlConnection1 As New SqlCeConnection
        sqlConnection1.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
        Dim cmd1 As New SqlCeCommand("SELECT * FROM videoclips WHERE videoid = " & ID & " order by starttime asc", sqlConnection1)
        Dim reader As SqlCeDataReader
        Dim ImgCnt As Integer = 0
        Dim HasImgCnt As Integer = 0
        sqlConnection1.Open()
        reader = cmd1.ExecuteReader()

        While reader.Read
            ImgCnt = ImgCnt + 1
            ' Once HasImgCnt reaches 1, later rows are only counted, so at most one image is
            ' emitted.
            If HasImgCnt < 1 Then
                cleanthumb = ezfpVideoClipFolder & reader("id") & ".jpg"
                thumbname = resizeClipThumb(cleanthumb, False, "", True, True, "", -1)
                If thumbname.Equals(EZFP_THUMBNAIL_NONE_LOCAL) Then
                    Try
                        Dim mobj As New ezfpVideoObject
                        mobj.playlistid = -1
                        mobj.isclip = True
                        mobj.videoid = -1
                        mobj.videoname = reader("fullpath") & reader("filename")
                        mobj.checksum = CType(reader("checksum"), String)
                        mobj.clipid = CInt(reader("id"))
                        mobj.clipname = CType(reader("description"), String)
                        mobj.starttime = CInt(reader("starttime"))
                        mobj.endtime = CInt(reader("endtime"))

                        Call doRemakeVideoClipThumbnail(mobj, True, False)
                        cleanthumb = ezfpVideoClipFolder & reader("id") & ".jpg"
                        thumbname = resizeClipThumb(cleanthumb, False, "", True, True, "", -1)
                    Catch ex As Exception
                    End Try
                End If
                If File.Exists(thumbname) Then
                    HasImgCnt = HasImgCnt + 1
                    vPageHTML.Append("<img class='ezfp-pv1' height=" & CInt(bookmarkHeight * bookmarkscalingAdj) & " width=" & CInt(bookmarkWidth * bookmarkscalingAdj) & " src=""" & System.Net.WebUtility.HtmlEncode(thumbname) & """>")
                End If
            End If
        End While
        sqlConnection1.Close()
        reader.Close()
        sqlConnection1.Dispose()

        ' Example: three rows give "3" over "video clips"; one row gives "1" over "video clip".
        If ImgCnt > 0 Then
            vPageHTML.Insert(0, "<center><div class='hh2bold ezfp-pv2'>" & ImgCnt & "</div><div class='hh10small ezfp-pv3'>video clip" & IIf(ImgCnt > 1, "s", "") & "</div></center>")
        End If

        Return vPageHTML.ToString
    End Function

    ''' <summary>
    ''' Emits one Isotope tile for a scene: data-id, data-vid and the data-starttime value that the
    ''' grid's starttime sort key reads, a scaled thumbnail, a centered play icon and a start-time
    ''' label. The ByRef parameters are only read.
    ''' </summary>
    Private Sub createVideoSceneItem(ByRef vPageHTML As Text.StringBuilder, _
                                ByRef ID As Integer, _
                                ByRef vID As Integer, _
                             ByRef fullpath As String, _
                              ByRef filename As String, _
                              ByRef starttime As Integer, _
                           ByRef thumbname As String)


        Dim tSize As Double
        Dim normalWidth As Integer
        Dim normalHeight As Integer

        Dim wsd As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips)

        ' thumbSize is floored at 25, so the scale never drops below 0.25. Example: 10 gives 0.25
        ' and 80 gives 0.8.
        tSize = If(wsd.thumbSize < 25, 25, wsd.thumbSize) / 100

        ' Base tile size is half the settings thumbnail size, raised to at least 540x270; CDbl
        ' throws if the text box is not numeric. Example: width "640" gives 320, raised to 540,
        ' and a scale of 0.8 makes it 432px.
        normalWidth = CInt(CDbl(frmSettings.txtVidThumbWidth.Text) * 0.5)
        normalHeight = CInt(CDbl(frmSettings.txtVidThumbHeight.Text) * 0.5)
        If normalWidth < 540 Then normalWidth = 540
        If normalHeight < 270 Then normalHeight = 270


        Dim cBorderTop As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 10, True)
        Dim sBorderTop As String = ColorTranslator.ToHtml(cBorderTop)

        Dim cBorderMiddle As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 20, True)
        Dim sBorderMiddle As String = ColorTranslator.ToHtml(cBorderMiddle)

        Dim elementID As String = "itmplay" & ID

        vPageHTML.Append("<div title=""" & System.Net.WebUtility.HtmlEncode(fullpath & filename) & """ style=""padding:7px !important;"" class=""item ezfp-iso-detail bookmark_div mediaitem mediaitemtext ezfp-hover-image-container ezfp-vc" & ID & """ id=""ezfp-vc" & ID & """ ")
        vPageHTML.Append(" data-id='" & ID & "' ")
        vPageHTML.Append(" data-vid='" & vID & "' ")
        vPageHTML.Append(" data-starttime=" & starttime & " ")
        vPageHTML.Append(">")
        vPageHTML.Append("<span id='ezfp-vc" & ID & "'></span>")
        vPageHTML.Append("<span class='ezfp-media-img-container' style='height:" & CInt(normalHeight * tSize) & "px; width:" & CInt(normalWidth * tSize) & "px;'>")


        vPageHTML.Append("<IMG id='" & elementID & "_img' class='cimg ezfp-hover-image ezfp-video-img'")
        vPageHTML.Append(" height=" & CInt(normalHeight * tSize) & " width=" & CInt(normalWidth * tSize) & " src=""" & System.Net.WebUtility.HtmlEncode(thumbname) & """>")
        ' The overlay's data-pid holds the tile's element id, which links the icon to its tile.
        createVideoHoverPlayIcon(vPageHTML, elementID & "_img_overlay", "ezfp-vc" & ID, "play video", tSize, normalWidth, normalHeight)
        vPageHTML.Append("<span class='ezfp-clipspan' style='width:" & CInt(normalWidth * tSize) & "px; background: url(../graphics/white75.png); z-index:99;'>&nbsp;</span>")
        ' The label shows the scene start time formatted from seconds by convertSecondsToDuration.
        vPageHTML.Append("<span style='font-weight:bold !important;' class='ezfpmediacount ezfp-clipoverlay-3 ezfp-clipoverlay-bf'>" & convertSecondsToDuration(starttime, True, False) & "</span>")

        vPageHTML.Append("</span>")
        vPageHTML.Append("</div>")
    End Sub


    ''' <summary>
    ''' Centers a 40px icon over the image using bottom and right offsets of half the leftover
    ''' space. Example: 540x270 at scale 0.8 is 432x216, giving bottom (216-40)/2 = 88px and right
    ''' (432-40)/2 = 196px.
    ''' </summary>
    Private Sub createVideoHoverPlayIcon(ByRef vPageHTML As Text.StringBuilder, ID As String, dataPID As String, title As String, tSize As Double, tWidth As Integer, tHeight As Integer)
        Dim isize As Integer = 40
        vPageHTML.Append(String.Concat("<span data-pid=""", dataPID, """ class=""glyphicons glyphicons-play-button cimg ezfp_vclip"" style=""bottom:", CInt(((tHeight * tSize) - isize) / 2), "px; right:", CInt(((tWidth * tSize) - isize) / 2), "px;""", " id=""", ID, """></span>"))
    End Sub

#End Region


End Class
