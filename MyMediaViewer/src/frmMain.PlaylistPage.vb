Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports Microsoft.Win32
Imports System.Web
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports WMPLib
Imports WMPLib.IWMPMedia
Imports AxWMPLib
Imports WMPLib.WMPPlaylistCollection
Imports ExpTreeLib
Imports Microsoft.VisualBasic
Imports System.Data.SqlServerCe
Imports MetadataExtractor
Imports MediaInfoNET
Imports MetadataExtractor.Formats
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor.Formats.Gif
Imports MetadataExtractor.Formats.Jpeg
Imports MetadataExtractor.Formats.QuickTime
Imports MetadataExtractor.Formats.Png
Imports MetadataExtractor.Formats.Bmp
Imports MetadataExtractor.Formats.Iptc
Imports MetadataExtractor.Formats.FileType
Imports MetadataExtractor.Formats.FileSystem
Imports MetadataExtractor.Formats.Icc
Imports VideoFPS
Imports MadMilkman.Ini
Imports System.Collections.Generic
Imports System.Net.WebClient
Imports HtmlAgilityPack
Imports Newtonsoft
Imports Imazen.WebP
Imports TAFactory.IconPack
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents swipeVideoWeb As System.Windows.Forms.PictureBox

    Public Sub doGenerateVideoPlaylistPage(ByVal playlist As String, Optional page As Integer = 1)
        currentplaylist = playlist
        Dim fullPageHTML As New StringBuilder
        Dim videoHeaderHTML As New StringBuilder
        Dim JSHTML As New StringBuilder
        Dim hrdcolor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, New Color, 70, True))

        init_playlistParams(playlist, page)
        isVideoBlankPage = False

        If bgwVideoFPSGenerator.IsBusy() Then
            bgwVideoFPSGenerator.CancelAsync()
            While bgwVideoFPSGenerator.IsBusy()
                DoEvents(False)
            End While
        End If
        g_bypassKeyboardShortcuts = False

        Select Case page
            Case 1 'TOP PAGE 1
                cancelBackgroundPlaylistProcess()
                'setup and display top page info
                doInitGlobalVideoSettings()
                displayStatus("Loading " & playlist & "...", False, -1, False)
                doResetVideoClipObject()
                g_PlaylistCache.Clear()

                fullPageHTML.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", False, False, "", True, "maincontainer", False, 0, False, 0, False, False, False, False, False, False, False, True, False, False, False, False, True, False, True, False))
                fullPageHTML.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1; moreType='P'; ezfp_next_page=" & If(page + 1 <= g_PlaylistParams.totalPages, page + 1, 0) & ";")
                fullPageHTML.Append("var ezfp_top_page = true; ")
                fullPageHTML.Append("var ezfp_loadingmore = 0; ")
                fullPageHTML.Append("</script>")
                fullPageHTML.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")
                fullPageHTML.Append("</head><BODY class='ezfp-body-main'>")
                fullPageHTML.Append(doAddScrollToTopSpan())
                doAddDisplayOptionsPanel(fullPageHTML, ViewType.PLAYLIST, -1, True, True, False)
                fullPageHTML.Append("[EMBED]")

                doGenerateVideoHeader(videoHeaderHTML, 1, False, playlist, False, False, False)
                videoHeaderHTML.Append("<div class='headerpagediv'>")
                videoHeaderHTML.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                videoHeaderHTML.Append("<td width='25%'>")
                If IEVersion >= 9 Then
                    videoHeaderHTML.Append("<div style='position:relative;'>")
                    videoHeaderHTML.Append("<div class='ezfpleftheader'>")
                End If
                videoHeaderHTML.Append("<span id='ezfp-playlist-header' title=""" & System.Net.WebUtility.HtmlEncode(playlist) & """ class='ezfpheadertitle'>")
                doSetApplicationTitle(videoHeaderHTML, playlist, False, "", 0)
                videoHeaderHTML.Append("<span style='vertical-align:middle; padding-left:5px;' class='hh1cnt'>")
                videoHeaderHTML.Append(" (")
                videoHeaderHTML.Append("<span id='ezfp-playlist-header-cnt'>loading...</span>")
                videoHeaderHTML.Append(getSelectedMediaDisplayCount(0, False))
                doUpdateSelectedMediaDisplay(mediaTypes.clips, True)
                videoHeaderHTML.Append(")")
                videoHeaderHTML.Append("</span>")
                videoHeaderHTML.Append("</span>")
                If IEVersion >= 9 Then
                    videoHeaderHTML.Append("</div>")
                    videoHeaderHTML.Append("</div>")
                End If
                videoHeaderHTML.Append("</td>")
                videoHeaderHTML.Append("<td width='50%' class='cell-center'>")
                videoHeaderHTML.Append(" <a style='margin-left:15px;' title='Remove missing videos and reorder' href='' onclick='window.external.doCleanUpPlaylist()' class='ezfp_pagenav'>cleanup playlist</a>")
                videoHeaderHTML.Append("</td>")
                videoHeaderHTML.Append("<td width='25%'>")
                videoHeaderHTML.Append("</td>")
                videoHeaderHTML.Append("</tr></table>")
                videoHeaderHTML.Append("</div>")

                fullPageHTML.Append("<div style=""[EMBED1]" & "margin-left:auto; margin-right:auto;"" id=""maincontainer"">")
                fullPageHTML.Append("<span id='top'></span>")
                fullPageHTML.Append("<div style='margin-left:auto; margin-right:auto;' id='container'>")

                fullPageHTML.Append("<script type='text/javascript'>")
                fullPageHTML.Append("var isEmbedPlayer = [EMBED6];")
                fullPageHTML.Append("var ezfpalwaysplayvideo = [EMBED8];")
                fullPageHTML.Append("  var ezfp_checking_images = false; ")
                fullPageHTML.Append("  var ezfp_firstelement_inview = false; ")
                fullPageHTML.Append("  var ezfp_checking_images_cnt = 0; ")
                doAddEZFPLoadingIcon(fullPageHTML, False)
                fullPageHTML.Append(" function update_ezfp_image_src(id){ ")
                fullPageHTML.Append("          if ( isPartialElementInViewport(document.getElementById(id), 20) ) { ")
                fullPageHTML.Append("              ezfp_firstelement_inview = true; ")
                fullPageHTML.Append(" " & vbTab & "            var source = $('#' + id).attr('data-original-src'); ")
                fullPageHTML.Append("              if (source != ''){")
                fullPageHTML.Append("                  var src = source + '?' + Math.random(); ")
                fullPageHTML.Append(" " & vbTab & vbTab & "            $('#' + id).attr(""src"", src); ")
                fullPageHTML.Append(" " & vbTab & vbTab & "            if($('#' + id).hasClass(""ezfp-lazy"")){$('#' + id).removeClass(""ezfp-lazy"");} ")
                fullPageHTML.Append("              }")
                fullPageHTML.Append("          }else{ ")
                fullPageHTML.Append("              if (ezfp_firstelement_inview) {")
                fullPageHTML.Append("                  ezfp_checking_images_cnt += 1;")
                fullPageHTML.Append("              }")
                fullPageHTML.Append("          }")
                fullPageHTML.Append(" } ")
                fullPageHTML.Append(" function ezfp_is_image_visible(){ ")
                fullPageHTML.Append("  if (!ezfp_checking_images){ ")
                fullPageHTML.Append("      ezfp_checking_images = true; ")
                fullPageHTML.Append("      ezfp_firstelement_inview = false; ")
                fullPageHTML.Append("      ezfp_checking_images_cnt = 0; ")
                fullPageHTML.Append(" " & vbTab & "    $("".ezfp-lazy"").each(function(){ ")
                fullPageHTML.Append("          try{ ")
                fullPageHTML.Append("                  update_ezfp_image_src($(this).attr('id')); ")
                fullPageHTML.Append("                  if(ezfp_checking_images_cnt > 3){return false}; ")
                fullPageHTML.Append("          }catch(e){} ")
                fullPageHTML.Append(" " & vbTab & "    }); ")
                fullPageHTML.Append("      ezfp_checking_images = false; ")
                fullPageHTML.Append(" } ")
                fullPageHTML.Append(" } ")
                fullPageHTML.Append("$('#maincontainer').on('scroll', ezfp_is_image_visible);  ")

                fullPageHTML.Append("function playRandomMovie(){")
                fullPageHTML.Append("try{")
                fullPageHTML.Append("var tcnt = $('.bookmark_div').length;")
                fullPageHTML.Append("var randomNum = Math.ceil(Math.random() * tcnt); ")
                fullPageHTML.Append("tcnt = 0;")
                fullPageHTML.Append("$('.bookmark_div').each(function(){")
                fullPageHTML.Append("  tcnt++;")
                fullPageHTML.Append("  if (tcnt >= randomNum){")
                fullPageHTML.Append("      $(this).click();")
                fullPageHTML.Append("      return false;")
                fullPageHTML.Append("}});")
                fullPageHTML.Append("} catch(e){}")
                fullPageHTML.Append("}")

                fullPageHTML.Append("function doLayoutComplete(){ ")
                fullPageHTML.Append("  $('#maincontainer').getNiceScroll().resize();")
                fullPageHTML.Append("  ezfp_is_image_visible();")
                fullPageHTML.Append("}")
                fullPageHTML.Append(" $('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', " & If(playlistPageView = ViewSubType.HIGHDETAILS, "layoutMode: 'straightDown'", "masonry: {columnWidth: 10}") & ", ")
                fullPageHTML.Append("  getSortData : {")
                fullPageHTML.Append("    position : function ( $elem ) {")
                fullPageHTML.Append("      return parseInt( $elem.attr('data-position'), 10 );")
                fullPageHTML.Append("    } ")
                fullPageHTML.Append("  }, ")
                fullPageHTML.Append(getVideoPlaylistIsoSortBy())
                fullPageHTML.Append("}); ")
                fullPageHTML.Append("function removeIsotopeItem(id){")
                fullPageHTML.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                fullPageHTML.Append("$sortedItems.each(function(){")
                fullPageHTML.Append("  if (id == $(this).attr('data-id')){")
                fullPageHTML.Append("      $('#container').isotope( 'remove', $(this) );")
                fullPageHTML.Append("      return false;")
                fullPageHTML.Append("  }")
                fullPageHTML.Append("});}")
                fullPageHTML.Append("function myloadedComplete(){")
                fullPageHTML.Append(" setTimeout(function(){ ")
                fullPageHTML.Append("  $('#container').isotope('updateSortData', $('.item') ); ")
                fullPageHTML.Append("  $('#container').isotope('reLayout');")
                fullPageHTML.Append(" }, 1000);")
                fullPageHTML.Append("}")
                fullPageHTML.Append("</script>")
                fullPageHTML.Append("</div>")


                If Not page = g_PlaylistParams.totalPages And g_PlaylistParams.totalPages > 0 Then
                    doAddLoadingMoreDiv(fullPageHTML)
                End If

                fullPageHTML.Append("<script type='text/javascript'>")
                fullPageHTML.Append(" $(document).ready(function() { ")
                fullPageHTML.Append(" $('body').disableSelection();")
                fullPageHTML.Append(" myloadedComplete(); ")

                fullPageHTML.Append(" var ezfpDraggableOriginalPosition;")
                fullPageHTML.Append(" var ezfpDraggableNewPosition;")
                fullPageHTML.Append(" var ezfpDraggableItemOffset;")
                fullPageHTML.Append(" var ezfpDraggableHeight;")
                fullPageHTML.Append(" var ezfpDragging = false;")
                fullPageHTML.Append(" var ezfpDragHighlightId = -1;")
                If g_PlaylistParams.totalPages > 1 Then
                    fullPageHTML.Append("doShowEZFPLoadingIcon();")
                End If
                fullPageHTML.Append(" [EMBED7]")

                JSHTML.Append("function doIsotopeDragStop(uiitem, x, y){")
                JSHTML.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                JSHTML.Append("  $sortedItems.each(function(){")
                JSHTML.Append("  if ($(this).hitTest(x, y) && uiitem.attr('data-id') != $(this).attr('data-id')){ ")
                JSHTML.Append("        window.external.doDraggablePlaylistReorder(uiitem.attr('data-id'), $(this).attr('data-position')); ")
                JSHTML.Append("        $('#itmplay' + uiitem.attr('data-id') + '_drag').hide();  ")
                JSHTML.Append("        $('#itmplay' + uiitem.attr('data-id') + '_cnt').show();  ")
                JSHTML.Append("        window.external.setcurrentClip(uiitem.attr('data-id'), 2); ")
                JSHTML.Append("        return false; ")
                JSHTML.Append("  } ")
                JSHTML.Append("  })")
                JSHTML.Append("}")
                JSHTML.Append("function doIsotopeDragHighlight(uiitem, x, y){ ")
                JSHTML.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                JSHTML.Append("  $sortedItems.each(function(){")
                JSHTML.Append("  if ($(this).hitTest(x, y) && uiitem.attr('data-id') != $(this).attr('data-id')){ ")
                JSHTML.Append("      if (ezfpDragHighlightId != $(this).attr('data-id')){ ")
                JSHTML.Append("          ezfpDragHighlightId = $(this).attr('data-id'); ")
                JSHTML.Append("          window.external.setcurrentClip($(this).attr('data-id'), 2, true); ")
                JSHTML.Append("          return false; ")
                JSHTML.Append("      } ")
                JSHTML.Append("  } ")
                JSHTML.Append("  })")
                JSHTML.Append("}")
                JSHTML.Append("  $(""#container"").sortable({ items: "".isotope-item"", opacity: 0.75, cursor: ""move"", handle: "".ezfp-clipdrag-overlay"", ")
                JSHTML.Append("      start: function(event, ui) { ")
                JSHTML.Append("        window.external.setcurrentClip(ui.item.attr('data-id'), 2, true); ")
                JSHTML.Append("        ezfpDragHighlightId = -1;")
                JSHTML.Append("        ezfpDragging = true; ")
                JSHTML.Append("        ezfpDraggableOriginalPosition = ui.originalPosition; ")
                JSHTML.Append("        ezfpDraggableNewPosition = ui.originalPosition; ")
                JSHTML.Append("        ezfpDraggableItemOffset = ui.item.offset(); ")
                If IEVersion <= 9 Then
                    JSHTML.Append("        ezfpDraggableOriginalPosition.left = 0; ")
                    JSHTML.Append("        ezfpDraggableOriginalPosition.top = 0; ")
                End If
                JSHTML.Append("        ezfpDraggableHeight = $('#ezfp-vc' + ui.item.attr('data-id')).outerHeight() / 2; ")
                JSHTML.Append("      }, ")
                JSHTML.Append("      sort: function(event, ui) { ")
                JSHTML.Append("        var position = ui.item.position(); ")
                JSHTML.Append("        var containerposition = $('#container').offset(); ")
                If playlistPageView = ViewSubType.HIGHDETAILS Then
                    JSHTML.Append("        position.top = position.top - ezfpDraggableOriginalPosition.top + containerposition.top; ")
                    JSHTML.Append("        position.left = position.left - ezfpDraggableOriginalPosition.left + containerposition.left + ezfpDraggableItemOffset.left; ")
                Else
                    JSHTML.Append("        position.top = position.top - ezfpDraggableOriginalPosition.top + containerposition.top; ")
                    JSHTML.Append("        position.left = position.left - ezfpDraggableOriginalPosition.left + containerposition.left; ")
                End If
                JSHTML.Append("        ui.item.offset({ top: position.top, left: position.left }); ")
                JSHTML.Append("        ezfpDraggableNewPosition = ui.item.position(); ")
                JSHTML.Append("        doIsotopeDragHighlight(ui.item, ezfpDraggableNewPosition.left, ezfpDraggableNewPosition.top + ezfpDraggableHeight); ")
                JSHTML.Append("      }, ")
                JSHTML.Append("      stop: function(event, ui) { ")
                JSHTML.Append("        ezfpDragging = false; ")
                JSHTML.Append("        doIsotopeDragStop(ui.item, ezfpDraggableNewPosition.left, ezfpDraggableNewPosition.top + ezfpDraggableHeight); ")
                JSHTML.Append("      } ")
                JSHTML.Append("    }); ")

                If frmSettings.chkSmoothScrolling.Checked Then
                    addNiceScrollParams(fullPageHTML, "#maincontainer", True, False, False, -1, 10000, -1, "")
                End If
                fullPageHTML.Append(" $('body').on('click', 'div.ezfp-loadnext', function(){ ")
                fullPageHTML.Append("     doShowEZFPLoading(1, ezfp_next_page); ")
                fullPageHTML.Append("}); ")

                doAddSelectable(fullPageHTML, mediaTypes.clips, True)
                doAddClipEvents(fullPageHTML, 1)
                doAddVideoPageMenuClickEventHandlers(fullPageHTML, True)
                doAddHeaderMenuEvents(fullPageHTML, True)
                doAddPageNavEvents(fullPageHTML, True)
                doAddTagEventListeners(fullPageHTML, True, "", "", True, "_mvtable")
                doAddPlaylistLinkEventListeners(fullPageHTML, True)
                doAddResizeEvent(fullPageHTML, False, True, True)
                fullPageHTML.Append("  ezfp_is_image_visible();")
                fullPageHTML.Append(" });")
                fullPageHTML.Append("</script>")
                fullPageHTML.Append("</div>")

                fullPageHTML.Append("</body></html>")

                If WebBrowser1.Visible Then
                    doMaskDisplayForNavigate(WebBrowser1, pnlVideoWeb, Me, swipeVideoWeb, -1)
                Else
                    doMaskDisplayForNavigate(WebBrowser3, pnlVideoWeb, Me, swipeVideoWeb, -1)
                End If
                QuickWriteFile(LocalAppDataTempFolder & "\ezfpclips.htm", fullPageHTML.ToString.Replace("[EMBED]", "").Replace("[EMBED1]", "").Replace("[EMBED6]", "false").Replace("[EMBED7]", JSHTML.ToString).Replace("[EMBED8]", "true"), False, False)
                bWebWait = True
                frmEmbeddedWMP.WebBrowser3.Navigate(LocalAppDataTempFolder & "\ezfpclips.htm")
                While bWebWait
                    DoEvents(False)
                End While

                QuickWriteFile(LocalAppDataTempFolder & "\vidplaylist.htm", fullPageHTML.ToString.Replace("[EMBED]", videoHeaderHTML.ToString).Replace("[EMBED1]", "margin-top:" & IIf(IEVersion <= 7, "83", "93") & "px;").Replace("[EMBED6]", "false").Replace("[EMBED7]", JSHTML.ToString).Replace("[EMBED8]", "true"), False, False)
                bWebWait = True

                WebBrowser3.Navigate(LocalAppDataTempFolder & "\vidplaylist.htm")
                While bWebWait
                    DoEvents(False)
                End While

                bShowingPlaylist = True
                bShowingVideoClips = False
                bShowingClipsForVideoOnly = False
                frmEmbeddedWMP.cbCreateVideoClip.Enabled = False
                frmEmbeddedWMP.cbFavorite.Enabled = False
                frmEmbeddedWMP.doToggleVideoSceneClipButtons(True, False)
                doToggleShowingScenesPanel(False)

                DoEvents(False)
                displayStatus("", False, -1, False)

        End Select

        fullPageHTML.Clear()

        Select Case page
            Case 1
                getPlaylistData(playlist, page, frmSettings.txtVidThumbWidth.Text, frmSettings.txtVidThumbHeight.Text, frmSettings.chkHighlightVideoNotFound.Checked, frmSettings.chkDisplayVideoTitle.Checked)
            Case Else
                If Not g_PlaylistCache.ContainsKey(page) Then
                    If bgwPlaylist.IsBusy Then
                        elapsedTimerInit()
                        While bgwPlaylist.IsBusy()
                            If g_PlaylistCache.ContainsKey(page) OrElse elapsedTime() > 10 Then
                                Exit While
                            End If
                            DoEvents(False)
                        End While
                    End If
                End If
        End Select

        If g_PlaylistCache.ContainsKey(page) Then
            updateIsoPageItems(g_PlaylistCache(page)._pageData)

            'loading any cached videoFPS objects
            For Each _videoFPS As videoFPSObject In g_PlaylistCache(page)._g_videoFPSDict.Values
                If Not g_videoFPSDict.ContainsKey(_videoFPS.movieID) Then
                    g_videoFPSDict.Add(_videoFPS.movieID, _videoFPS)
                End If
            Next
        End If

        'update totalpages/next pagenumber
        If page > 1 Then
            Dim JSCommand As String = "ezfp_next_page=" & If(page + 1 <= g_PlaylistParams.totalPages, page + 1, 0) & ";"
            execJSScript(WebBrowser3, JSCommand, False)
            execJSScript(frmEmbeddedWMP.WebBrowser3, JSCommand, False)

            doUpdateLoadingNextDiv(WebBrowser3, page, g_PlaylistParams.totalPages)
            doUpdateLoadingNextDiv(frmEmbeddedWMP.WebBrowser3, page, g_PlaylistParams.totalPages)

            If page = g_PlaylistParams.totalPages Then
                JSCommand = "ezfp_last_page = true;"
            Else
                JSCommand = "doShowEZFPLoadingIcon();"
            End If
            execJSScript(WebBrowser3, JSCommand, False)
            execJSScript(frmEmbeddedWMP.WebBrowser3, JSCommand, False)

            JSCommand = "ezfp_loadingmore = 0;"
            execJSScript(WebBrowser3, JSCommand, False)
            execJSScript(frmEmbeddedWMP.WebBrowser3, JSCommand, False)
        End If

        updateStatusStrip(0, False, "")
        videoHeaderHTML.Clear()
        videoHeaderHTML = Nothing
        fullPageHTML.Clear()
        fullPageHTML = Nothing

        execJSScript(WebBrowser3, "$(""#ezfp-playlist-header-cnt"").text(""" & doGetMediaCountDisplayString(g_PlaylistParams.totalItems, mediaTypes.movie) & """);", False)
        Select Case playlistPageView
            Case Else
                doStartVideoFPSworker()
        End Select

        If page = 1 AndAlso g_PlaylistParams.currentPage < g_PlaylistParams.totalPages Then
            If bgwPlaylist.IsBusy = False Then
                bgwPlaylist.RunWorkerAsync(playlist)
            End If
        End If
    End Sub
    Private Sub doAddPlaylistPageToCache(ByRef vPageHTML As StringBuilder, ByRef _playlistCacheObject As playlistCacheObject)
        _playlistCacheObject._pageData.Append(vPageHTML.ToString)
        g_PlaylistCache.Add(g_PlaylistCache.Count + 1, _playlistCacheObject)
        vPageHTML.Clear()
    End Sub
    Private Sub doGenerateVideoPlaylistDetails(ByRef vPageHTML As StringBuilder, ByRef vProps As videoProps, ByRef idx As Integer, ByVal typ As Integer, ByRef clipDescription As String, ByVal playlistid As Integer, ByRef _g_videoFPSDict As Dictionary(Of String, videoFPSObject))
        Dim vid As String = convertVPropstoDisplayString(vProps, "id", idx)
        Dim filename As String = convertVPropstoDisplayString(vProps, "fullpath", idx) & convertVPropstoDisplayString(vProps, "filename", idx)

        vPageHTML.Append("<div class='ezfpvideoname ezfp-dtl2'>" & System.Net.WebUtility.HtmlEncode(clipDescription) & "</div>")
        vPageHTML.Append("<table class='tbmedia-details'>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Filename" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(vProps, "filename", idx)) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Path" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(vProps, "fullpath", idx)) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Date" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & CDate(convertVPropstoDisplayString(vProps, "filedate", idx)).ToShortDateString & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Filesize" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & convertVPropstoDisplayString(vProps, "filesize", idx) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Type" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & System.Net.WebUtility.HtmlEncode(convertVPropstoDisplayString(vProps, "extension", idx)) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Dimensions" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & convertVPropstoDisplayString(vProps, "width", idx) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Kbps" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & convertVPropstoDisplayString(vProps, "kbps", idx) & "</td></tr>")
        Dim fps As String = convertVPropstoDisplayString(vProps, "fps", idx)
        fps = ""
        If fps.Trim.Length = 0 AndAlso File.Exists(filename) AndAlso Not _g_videoFPSDict.ContainsKey(vid) Then
            Dim _videoFPS As videoFPSObject
            _videoFPS.movieID = vid
            _videoFPS.idx = idx
            _videoFPS.videoname = filename
            _g_videoFPSDict.Add(vid, _videoFPS)
        End If
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Fps" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'><span class='cfps" & vid & "'>" & If(fps.Length > 0, Format(CDbl(fps), "#.00"), "&nbsp;") & "</span></td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Views" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & convertVPropstoDisplayString(vProps, "plays", idx) & "</td></tr>")
        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Length" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>" & convertVPropstoDisplayString(vProps, "length", idx) & "</td></tr>")
        vPageHTML.Append("<tr class='ezfp-dplaylists' style='display:table-row;'><td class='ezfp-mdl' width='30%'>Playlists" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='playlistdetails scrolltheme' id='" & vid & "_playlists'>")
        vPageHTML.Append(doGetPlaylistDescriptionByID(vid, mediaTypes.movie))
        vPageHTML.Append("</div></td></tr>")

        vPageHTML.Append("<tr><td class='ezfp-mdl' width='10%'>Rating" & EZFP_SEP & "</td><td class='ezfp-md' width='90%'>")
        For jt As Integer = 1 To 5
            vPageHTML.Append("<img class='cimg d" & vid & "_img" & jt & "' onclick='window.external.setcurrentClip(" & playlistid & ", 0); window.external.doSetContentRating(" & jt & ", " & vid & "); window.event.cancelBubble = true;' src='../graphics/" & getRatingImg(jt, convertVPropstoDisplayString(vProps, "irating", idx), False) & "'>")
        Next
        vPageHTML.Append("</td></tr>")
        vPageHTML.Append("<tr class='ezfp-dtags'><td class='ezfp-mdl' valign='top' width='10%'>Tags" & EZFP_SEP)
        vPageHTML.Append(doCreateAddTag("onclick='window.external.setcurrentClip(" & playlistid & ", 0); window.external.doAddNewTagToMedia(); window.event.cancelBubble = true;'", "add tag"))
        vPageHTML.Append(doCreateEditTagsViaInfoForClips("data-id='" & playlistid & "' data-typ='2'", "", "edit tags"))
        vPageHTML.Append("</td>")
        vPageHTML.Append("<td class='ezfp-md' width='90%' style='vertical-align:top;'>")
        vPageHTML.Append("<div class='ezfp-tagdetail advanced_tags scrolltheme details_" & vid & "_tags'>")
        vPageHTML.Append(doGetVideoTagInfo(convertVPropstoDisplayString(vProps, "fullpath", idx), convertVPropstoDisplayString(vProps, "filename", idx), vid, -1, 1, False, False))
        vPageHTML.Append("</div>")
        vPageHTML.Append("</td></tr>")
        vPageHTML.Append("<tr class='ezfp-dcast'><td class='ezfp-mdl' valign='top' width='10%'>Cast" & EZFP_SEP)
        vPageHTML.Append(doCreateAddTag("onclick='window.external.setcurrentClip(" & playlistid & ", 0); window.external.doAddNewTagToMedia(); window.event.cancelBubble = true;'", "add cast"))
        vPageHTML.Append(doCreateEditTagsViaInfoForClips("data-id='" & playlistid & "' data-typ='2'", "", "edit cast"))
        vPageHTML.Append("</td>")
        vPageHTML.Append("<td class='ezfp-md' width='90%' style='vertical-align:top;'>")
        vPageHTML.Append("<div class='ezfp-tagdetail advanced_tags scrolltheme details_" & vid & "_cast'>")
        vPageHTML.Append(doGetVideoCastInfo(convertVPropstoDisplayString(vProps, "fullpath", idx), convertVPropstoDisplayString(vProps, "filename", idx), vid, -1, 1, False))
        vPageHTML.Append("</div>")
        vPageHTML.Append("</td></tr>")
        vPageHTML.Append("</table>")

    End Sub

End Class
