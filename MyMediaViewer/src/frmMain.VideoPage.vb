' Builds the video library page as HTML in a StringBuilder and either shows it as a full page or
' hands it over as a fragment for continuous scrolling. A full page gets the header, grid, page
' content, client script and lightbox markup. It is written to videolibrary.htm in the local temp
' folder and loaded into the browser control, with a bounded wait for navigation to finish. A
' load-more call builds only the page content, or takes a cached page, and passes it to the
' next-page or previous-page loader. Many form-level globals are read and reset along the way, and
' the static lastVideoPage keeps the page number between calls. The generated script calls back
' into the form through window.external.
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Page display"

    ''' <summary>
    ''' page = 0 means "reuse the last page shown", and the result is then clamped to the computed
    ''' page count. loadmore with loadmoreType 1 appends the next page and 2 prepends the previous
    ''' one; any other loadmore type builds content but hands it to neither loader. smovie, when it
    ''' is already a visible thumbnail value, aborts the rebuild. navInline is an anchor to jump to
    ''' after loading, and bypasswait skips the wait for navigation to finish.
    ''' </summary>
    Public Sub doGenerateVideoPage(ByVal t As String, ByVal page As Integer, Optional ByVal navInline As String = "",
                                   Optional ByVal bypasswait As Boolean = False, Optional ByVal loadmore As Boolean = False,
                                   Optional ByVal smovie As String = "", Optional loadmoreType As Integer = 0,
                                   Optional rememberLastPosition As Boolean = False)

        Dim vpages As Integer
        Dim c As Integer

        ' Holds the whole HTML document on a full build, or only the page content on a load-more
        ' build.
        Dim sb As New StringBuilder
        ' Header bar markup is collected separately and appended to sb in one piece once the
        ' header row is complete.
        Dim hdrsb As New StringBuilder
        Dim dOpts As New Dictionary(Of String, String)
        ' Static, so it survives between calls; it supplies the page number when a caller passes
        ' 0.
        Static lastVideoPage As Integer
        ' Static one-shot flag: when True during a full build, the ready script asks the host to
        ' move to the last movie position, and the flag is then cleared.
        Static g_EZFPFindLastVideo As Boolean
        g_isWizardImport = False
        ' The previous page kind is saved before it is overwritten with 2, so the mask step before
        ' navigation can tell whether the video page was already showing.
        iLastVideoPage = iVideoPage
        iVideoPage = 2
        g_VideoObjectContext = 2
        isVideoBlankPage = False
        ' Both background counting processes are stopped on every call, including load-more calls,
        ' before any page state changes.
        doStopFolderVideoCountBackgroundProcess()
        doStopVideoTagCountBackgroundProcess()

        bViewingVideoFavoriteFolders = False

        ' Cached next-page path: when a valid cached page exists and caching is enabled, none of
        ' the HTML is generated here. The cached HTML is used further down instead.
        If loadmore And loadmoreType = 1 And g_videoDisplayObject.hasValidCachePage And g_videoDisplayObject.chkVideoPageCaching Then
            lastVideoPage = page
            ' Busy-waits while pumping messages until the background page loader is idle, so the
            ' cached HTML is complete before it is used.
            While bgwLoadVideoPage.IsBusy = True : DoEvents(False) : End While
        Else
            ' Everything in this block resets selection, view flags and per-page caches, and runs
            ' only for a fresh page, never for a load-more fragment.
            If Not loadmore Then

                ezfpVideoDetailFieldsChangedEvent = False

                g_SelectedVideoIndex = -1
                bEZFPVideoViewChanged = False
                If frmTagImage.Visible Then
                    frmTagImage.Close()
                End If

                ' Clips or playlist views are left first, so the rebuild starts from the home
                ' video state.
                If bShowingVideoClips Or bShowingPlaylist Then
                    doNavHomeVideos(True)
                End If

                doStopVideoPageBackgroundProcess()

                g_ezfpVideoProps.Clear()

                g_VisibleMediaItems.clearVideoItems()
                doToggleVideoDisplaySettings(pageDisplaySettingsKey.movie)

                doInitGlobalVideoSettings()
                doCreateEZFPThumbPlaceHolderImage()
                doMovieThumbPreview(0, 0, 0)

            End If

            doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos)

            WebBrowser1.ContextMenuStrip = PopupMenu1
            g_bypassKeyboardShortcuts = False
            doHideEZFPTooltip()
            ' If the requested movie is already among the visible thumbnails, the method jumps to
            ' the end label. This skips generation, navigation and the page-loaded tasks, but the
            ' resets above have already run.
            If smovie <> "" Then
                If g_VisibleMediaItems.videoThumb.ContainsValue(smovie) Then
                    GoTo jumpOutnoVideosFound
                End If
            End If

            Dim rowcnt As Integer = 0
            Dim pagecnt As Integer = 0

            ' Example: page 0 with lastVideoPage 3 gives 3; page 0 on the first call gives 1.
            ' lastVideoPage is stored before clamping, so it can hold a number larger than the
            ' final page count.
            If page = 0 Then page = lastVideoPage
            If page = 0 Then page = 1
            lastVideoPage = page
            ' Only full pages are added to the search history; appended or prepended fragments are
            ' not.
            If Not loadmore Then
                addVideoSearchPageToHistory(page)
            End If
            Dim bHasMedia As Boolean = g_videoGridTotalItems > 0
            vpages = getTotalVidThumbsPerPage()

            ' Counts full pages of vpages items. Example: 25 items at 10 per page make pagecnt
            ' reach 2 with rowcnt 5 left over, and the remainder check gives 3 pages. 20 items
            ' give exactly 2 pages. A vpages of zero or less never matches rowcnt, so any items
            ' form a single page.
            For c = 1 To g_videoGridTotalItems
                rowcnt = rowcnt + 1
                If rowcnt = vpages Then
                    pagecnt = pagecnt + 1
                    rowcnt = 0
                End If
            Next

            If rowcnt > 0 Then pagecnt = pagecnt + 1
            ' With no items pagecnt is 0, so page becomes 0 here even though it was at least 1
            ' above.
            If page > pagecnt Then page = pagecnt
            g_videoDisplayObject.totalpages = pagecnt

            ' The display object's page is updated for a full page and for a next-page load. A
            ' previous-page load (type 2) leaves it unchanged, because prepending a page does not
            ' move the forward position.
            Select Case loadmore
                Case False : g_videoDisplayObject.page = page
                Case True
                    Select Case loadmoreType
                        Case 1 : g_videoDisplayObject.page = page
                    End Select
            End Select

            If Not loadmore Then

                ' Starts the document: head styles and scripts. The long run of positional flags
                ' is passed through unchanged to the shared header builder.
                sb.Append(doGenerateHeaderStyleAndScripts("", True, page, False, True, g_UseVideoISOLayout, "", False, False, "", True, "maincontainer", False, 0, False, 0, True, True, False, False, True,
                                                          frmSettings.chkVidContScroll.Checked, False, True, True, False, True, False, True, False, True, False))

                doAddVideoLightboxPanelCSS(sb)
                doCreateEZFPGridCustomCSS(False, 1)
                doAddEZFPGridIncludes(sb, 1)

                sb.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")

                ' Prev and next page numbers use 0 to mean "none". Example: page 3 of 5 gives prev
                ' 2 and next 4. Page 1 gives prev 0, and page 5 gives next 0.
                sb.Append("<script type='text/javascript'>moreType='V'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf(page + 1 <= pagecnt, page + 1, 0) & ";")
                sb.Append("var ezfp_top_page = true; ")
                sb.Append("var ezfp_loadingmore = 0; ")
                sb.Append("var ezfp_hoverpreviewid = -1; ")
                sb.Append("var ezfp_hoverpreview_src = ''; ")
                sb.Append("var ezfp_hoverpreview_width = 0; ")
                sb.Append("var ezfp_hoverpreview_height = 0; ")
                ' Start and end page both begin at the current page; continuous scrolling
                ' presumably widens this range in script outside this method.
                sb.Append("var ezfp_start_page = " & page & "; ")
                sb.Append("var ezfp_end_page = " & page & "; ")

                ' The current view type is emitted as a number. The generated script compares it
                ' with 1 for hover details and with 3 in the layout-complete handler.
                sb.Append("var ezfp_page_view = " & videoPageView & "; ")

                ' Shows info only when the mouse has entered an item; activemovie_id stays -1
                ' until the mouseenter handler sets it.
                sb.Append(" function showActiveMovieInfo(){ ")
                sb.Append("if (activemovie_id > -1){")
                sb.Append("  window.external.doShowMovieInfo(activemovie_id); ")
                sb.Append("}} ")
                sb.Append(" var anividpreview = " & videoThumbnailPreview & "; ")

                sb.Append("var activemovie_id = -1;")
                sb.Append("var activemovie_position = -1;")

                sb.Append("</script>")
                ' A library with no items gets the no-media CSS and body instead of the normal
                ' body tag, and later the no-media div instead of the grid container.
                If Not bHasMedia Then
                    doAddNoMediaFoundCSS(sb)
                End If
                doAddHyperlinkHTML(sb, "#4d9de2")
                sb.Append("</head>")
                If bHasMedia Then
                    sb.Append("<BODY class=""ezfp-body-main"">")
                Else
                    doAddNoMediaFoundBody(sb)
                End If
                sb.Append(doAddScrollToTopSpan)
                doAddDisplayOptionsPanel(sb, 1, -1, True, True, False)

                Dim vidtitle As String = ""
                Dim pagetitle As String = ""
                Dim bShowInGraphWidget As Boolean = False
                Dim bAddToCurrentEZSM As Boolean = False

                ' The title comes from the first matching source in this order: the favourites,
                ' recent, most viewed and watch later options, then duplicates, inaccessible, the
                ' last search, a named saved search, a category, and search criteria. "All Videos"
                ' is the fallback when option 1 is checked.
                If optVidOptions2.Checked Then
                    vidtitle = EZFP_FAVORITE_VIDEOS_STRING
                ElseIf optVidOptions3.Checked Then
                    vidtitle = "Recently Watched"
                ElseIf optVidOptions4.Checked Then
                    vidtitle = "Most Viewed"
                ElseIf optVidOptions5.Checked Then
                    vidtitle = "Watch Later"
                Else
                    If bFindVidDuplicates Then
                        vidtitle = "Duplicate Videos"
                        bAddToCurrentEZSM = True
                    ElseIf bFindVidInaccessible Then
                        vidtitle = "Inaccessible Videos"
                        bAddToCurrentEZSM = True
                    ElseIf g_MovieSavedSearch = "{EZFPLASTVIDSEARCH}" Then
                        vidtitle = "Last Search"
                        bShowInGraphWidget = True
                        bAddToCurrentEZSM = True
                    ElseIf g_MovieSavedSearch.Trim.Length > 0 Then
                        If InStr(g_MovieSavedSearch, "{EZFP") = 0 Then
                            vidtitle = g_MovieSavedSearch
                            bAddToCurrentEZSM = True
                        End If
                    ElseIf g_MovieCategorySearch.Trim.Length > 0 Then
                        ' A category shows the navigation display name when it has one, and the
                        ' raw category otherwise. A Nothing folder path becomes "" through the
                        ' two-argument If.
                        vidtitle = If(currentvnavData.displayname.Length > 0,
                                       currentvnavData.displayname, g_MovieCategorySearch)
                        pagetitle = If(currentvnavData.fpath, "")
                        bShowInGraphWidget = False
                        bAddToCurrentEZSM = False
                    ElseIf bHasVideoSearchCriteria Then
                        ' A search over exactly one media info entry is titled with that entry's
                        ' folder name, and anything else is titled "Search Results". A selected
                        ' folder node text then overrides either one.
                        If EZFPCurrentMediaInfo_Videos.Count = 1 Then
                            vidtitle = getFolderFromPath(EZFPCurrentMediaInfo_Videos.Values(0).path)
                        Else
                            vidtitle = "Search Results"
                        End If

                        bShowInGraphWidget = True
                        bAddToCurrentEZSM = True

                        If g_selectedVidFolderNodeText.Length > 0 Then vidtitle = g_selectedVidFolderNodeText

                    End If
                    If vidtitle.Length = 0 Then
                        If optVidOptions1.Checked Then vidtitle = "All Videos"
                    End If
                End If

                updateStatusStrip(0, True, vidtitle)

                ' The graph widget flag is honoured only when there are items.
                doGenerateVideoHeader(sb, 0, bShowInGraphWidget And g_videoGridTotalItems > 0, "", False, False, False)
                doAddDropTargetComponents(sb, mediaTypes.movie)
                hdrsb.Append("<div class='headerpagediv'>")
                hdrsb.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                hdrsb.Append("<td width='25%'>")
                ' The extra positioning divs are opened and closed under the same IE version test,
                ' so the markup stays balanced either way.
                If IEVersion >= 9 Then
                    hdrsb.Append("<div style='position:relative;'>")
                    hdrsb.Append("<div class='ezfpleftheader'>")
                End If

                hdrsb.Append("<span class='ezfpheadertitle'>")
                ' Breadcrumbs and the application title go inside the same title span; the page
                ' title falls back to the video title when no folder path gave one.
                buildNavigationBreadCrumbs(hdrsb, 0)
                If pagetitle.Trim.Length = 0 Then pagetitle = vidtitle
                doSetApplicationTitle(hdrsb, vidtitle, False, pagetitle, 0)
                hdrsb.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                ' With filters active the count reads "shown of original". Example: the format
                ' pattern turns 1234 into "1,234", while the original count goes through the
                ' media-count string helper.
                If g_ezfp_video_filters.hasFilters Then
                    hdrsb.Append(" (" & Format(g_videoGridTotalItems, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_video_filters.originalCount, mediaTypes.movie))
                Else
                    hdrsb.Append(" (" & doGetMediaCountDisplayString(g_videoGridTotalItems, mediaTypes.movie))
                End If

                ' The selected-item count is appended inside the same parentheses before they
                ' close.
                hdrsb.Append(getSelectedMediaDisplayCount(videogrid_getSelectedGridRowsCount(), False))
                doUpdateSelectedMediaDisplay(mediaTypes.movie, True)
                hdrsb.Append(")")
                hdrsb.Append("</span>")
                If bShowInGraphWidget And g_videoGridTotalItems > 0 Then
                    hdrsb.Append(addSaveSearchIconToHeader("window.external.doMovieNavigate(11)", 2))
                End If
                ' The clear-search icon is left out in watch-later mode, which gets its own "Clear
                ' watch later" link in the centre cell.
                If bAddToCurrentEZSM And Not g_videoDisplayObject.watchlater Then
                    hdrsb.Append(addClearFilterIconToHeader("window.external.doMovieNavigate(33)", 2, "Clear search"))
                End If
                hdrsb.Append("</span>")
                If IEVersion >= 9 Then
                    hdrsb.Append("</div>")
                    hdrsb.Append("</div>")
                End If
                hdrsb.Append("</td>")
                hdrsb.Append("<td width='50%' class='cell-center'>")
                If g_videoGridTotalItems > 0 Then
                    If Not bFindVidDuplicates Then
                        If g_videoDisplayObject.watchlater Then
                            hdrsb.Append(" <span style='margin-right:25px;' onclick='window.external.doMovieNavigate(27);' class='ezfp_pagenav ezfp-glyph'><span style='margin-right:10px;' class='glyphicon glyphicon-remove'></span>Clear watch later</span>")
                        End If
                    End If
                    ' Page navigation is always emitted but hidden in simple list view, matching
                    ' the display rule on the main container.
                    hdrsb.Append("<span class='viewthumbnails pagenavigation' style='display:" & IIf(videoPageView <> pageViewType.simplelist, "inline", "none") & ";'>")
                    doBuildPageNavigation(hdrsb, page, pagecnt, 0)
                    If pagecnt > 1 Then
                        hdrsb.Append(" <span style='margin-left:15px;' id='ezfp-vid-dogotopage' title='Goto page' class='ezfp_pagenav'>goto</span>")
                    End If
                    hdrsb.Append("</span>")
                    ' The lightbox opens at the first item of the current page. Example: page 3
                    ' with 10 thumbs per page passes index 20.
                    hdrsb.Append("<span style='margin-left:15px;' title='View videos in lightbox' onclick='window.external.NavVideoThumbnailPanel(" & ((page - 1) * vpages) & ", false);' class='ezfp_pagenav'>lightbox view</span>")
                End If
                If Not bFindVidDuplicates Then
                    If g_videoGridTotalItems > 0 Then
                        hdrsb.Append(" <span style='margin-left:15px;' onclick='window.external.doShuffleMedia(0)' class='ezfp_pagenav ezfp-glyph'><span style='margin-right:10px;' class='glyphicon glyphicon-random'></span>shuffle</span>")
                    End If
                    doAddMediaFilterButton(hdrsb, 0)
                End If
                hdrsb.Append("</td>")
                hdrsb.Append("<td width='25%'>")
                hdrsb.Append("<div id='ezfp-matchingcontent-row' class='ezfp-matchingcontent-row'>")
                ' Both matching-content links are emitted whenever the setting is on, even with an
                ' empty message, but as display:none so the elements still exist in the page.
                If frmSettings.chkSearchForMatchingContent.Checked Then
                    hdrsb.Append("<span class='ezfp_pagenavactive ezfpheader-content-link' id='ezfpheader-content-link-videoclips' title='view video clips' onclick='window.external.doNavigateBackgroundVideoClips();'")
                    If g_searchMatchingContent.videoClipMessage.Length > 0 Then
                        hdrsb.Append("style='display:inline-block;'>" & g_searchMatchingContent.videoIcon & g_searchMatchingContent.videoClipMessage)
                    Else
                        hdrsb.Append("style='display:none;'>")
                    End If
                    hdrsb.Append("</span>")
                    hdrsb.Append("<span class='ezfp_pagenavactive ezfpheader-content-link' id='ezfpheader-content-link' title='view images' onclick='window.external.doNavigateMediaContent(0);'")
                    If g_searchMatchingContent.videoMessage.Length > 0 Then
                        hdrsb.Append("style='display:inline-block;'>" & g_searchMatchingContent.imageIcon & g_searchMatchingContent.videoMessage)
                    Else
                        hdrsb.Append("style='display:none;'>")
                    End If
                    hdrsb.Append("</span>")
                End If
                hdrsb.Append("</div>")
                hdrsb.Append("</td>")
                hdrsb.Append("</tr></table>")
                hdrsb.Append("</div>")
                ' hdrsb is not used after this point and is released.
                sb.Append(hdrsb.ToString)
                hdrsb.Clear()
                hdrsb = Nothing
                doBuildVideoGrid(sb)
                doAddVideoFilterPanel(sb)
                If bHasMedia Then
                    ' The main container is hidden in simple list view; only the grid shows then.
                    ' It is closed by the lone closing div written in the script section below.
                    sb.Append("<div class='maincontainer' style='" & IIf(frmSettings.chkSmoothScrolling.Checked, "padding-right:15px;", "") & " display:" & IIf(videoPageView <> pageViewType.simplelist, "inline", "none") & ";' id='maincontainer'>")
                    sb.Append("<span id='top'></span>")
                    ' A loading-more marker at the top is added only when earlier pages exist and
                    ' continuous scrolling is on.
                    If page > 1 Then
                        If g_videoDisplayObject.continueScroll Then
                            doAddLoadingMoreTopDiv(sb)
                        End If
                    End If

                    ' The isotope layout needs an extra #container wrapper. On a full page it is
                    ' closed right after the page content.
                    If g_UseVideoISOLayout Then
                        sb.Append("<div id='container' style='min-width:500px !important;'>")
                    End If
                Else
                    doAddNoMediaFoundDiv(sb, "No videos found")
                End If

            End If

            ' g_bypassStatusUpdate suppresses the "please wait" status for exactly one call,
            ' because it is reset straight after.
            If Not g_bypassStatusUpdate Then
                displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            End If
            g_bypassStatusUpdate = False

            If bHasMedia Then

                ' This is the only content generation shared by full and load-more builds; for a
                ' load-more call sb holds just this output.
                doGenerateVideoPageContent(sb, page, False)

                If g_UseVideoISOLayout And Not loadmore Then
                    sb.Append("</div>")
                End If

                ' The bottom loading-more marker is added only when later pages remain. Example:
                ' page 2 of 3 gets one, page 3 of 3 does not.
                If Not loadmore And Not page = pagecnt And pagecnt > 0 Then
                    If g_videoDisplayObject.continueScroll Then
                        doAddLoadingMoreDiv(sb)
                    End If
                End If

            End If

            If Not loadmore Then

                ' An empty library gets only the listeners needed for menus, breadcrumbs, filters,
                ' header and resize, with no item or lightbox script.
                If Not bHasMedia Then

                    sb.Append("<script type='text/javascript'>")
                    sb.Append("jQuery(document).ready(function($){ ")

                    sb.Append(" $('body').disableSelection();")
                    doAddVideoPageMenuClickEventHandlers(sb, True)
                    doAddVideoBreadCrumbListeners(sb, 1, True)

                    doAddMediaFilterListeners(sb, 0, True)
                    doAddHeaderMenuEvents(sb, True)

                    doAddResizeEvent(sb, False, True, True)

                    sb.Append("});")

                    sb.Append("</script>")

                Else

                    sb.Append("</div>")

                    ' The selector used by every delegated item handler and by the parents()
                    ' lookups below, matching the layout chosen for the items.
                    Dim iso_object As String = If(g_UseVideoISOLayout, "div.videoitem", "td.videoitem")
                    sb.Append("<script type='text/javascript'>")
                    sb.Append("  var ezfp_current_preview_id = -1; ")
                    sb.Append("  var setDetailsHoverTimeoutConst; ")
                    sb.Append("  var ezfp_checking_images = false; ")
                    sb.Append("  var ezfp_firstelement_inview = false; ")
                    sb.Append("  var ezfp_checking_images_cnt = 0; ")
                    sb.Append("  var ezfp_showing_details = false; ")
                    ' Tells the page script whether this is the final page. Example: page 3 of 3
                    ' emits true.
                    sb.Append("  var ezfp_last_page = " & If(page < pagecnt, "false", "true") & "; ")
                    sb.Append("  var ezfp_iso_container_height = 0; ")
                    sb.Append("  var ezfp_layout_complete_timer = false; ")
                    sb.Append("  var ezfp_panel_resize_event = false; ")
                    sb.Append(" var lightboxMouseScroll = true; ")
                    sb.Append(" var lightboxShowingCast = false; ")
                    sb.Append(" var lightboxInit = false; ")
                    sb.Append(" var lightboxCastInit = false; ")
                    sb.Append(" var lightboxCastUpdated = false; ")
                    ' With isotope, lazy image loading stays off until doLayoutComplete sets the
                    ' flag to 1. The table layout starts at 1, so images can load at once.
                    If g_UseVideoISOLayout Then
                        sb.Append(" var ezfpLayoutComplete = 0; ")
                    Else
                        sb.Append(" var ezfpLayoutComplete = 1; ")
                    End If
                    sb.Append(" var lightboxImageResizeTimer; ")
                    doAddEZFPLoadingIcon(sb, False)
                    sb.Append("function resizeLightboxScrollContainers() { ")
                    sb.Append("  $('.panel-description').getNiceScroll().resize();")
                    sb.Append("  $('.panel-tags').getNiceScroll().resize();")
                    sb.Append("  $('.panel-cast').getNiceScroll().resize();")
                    sb.Append("  $('.panel-mediaart').getNiceScroll().resize();")
                    sb.Append("  $('#panel-img-thumbnail-img-form').getNiceScroll().resize();")
                    sb.Append("  if($('#panel-container-c').is(':visible')){")
                    sb.Append("      $('#panel-castbio').getNiceScroll().resize();")
                    sb.Append("      $('#panel-castassigned').getNiceScroll().resize();")
                    sb.Append("  }")
                    sb.Append("} ")
                    ' The first call creates the niceScroll bars on the lightbox panels; later
                    ' calls only resize them, so the scrollbars are never created twice.
                    sb.Append("function doLightBoxInit() { ")
                    sb.Append("    if(!lightboxInit){")
                    sb.Append("          lightboxInit = true;")
                    sb.Append("          resizeMyOpenPanelContainerHeight();")
                    addNiceScrollParams(sb, ".panel-description", True, True, True, 10, 100000, 100, "transparent")
                    addNiceScrollParams(sb, ".panel-tags", True, True, True, 10, 100000, 100, "transparent")
                    addNiceScrollParams(sb, ".panel-cast", True, False, True, 10, 100000, 100, "transparent")
                    addNiceScrollParams(sb, ".panel-mediaart", True, False, True, 10, 100000, 100, "transparent")
                    addNiceScrollParams(sb, "#panel-img-thumbnail-img-form", True, True, True, 10, 100000, 100, "transparent")
                    sb.Append("      } else {")
                    sb.Append("          resizeLightboxScrollContainers();")
                    sb.Append("      } ")
                    sb.Append("} ")
                    sb.Append("function doLightBoxCastInit() { ")
                    sb.Append("    if(!lightboxCastInit){")
                    sb.Append("          lightboxCastInit = true;")
                    addNiceScrollParams(sb, "#panel-castbio", True, True, True, 10, 100000, 100, "transparent")
                    addNiceScrollParams(sb, "#panel-castassigned", True, True, True, 10, 100000, 100, "transparent")
                    sb.Append("      } ")
                    sb.Append("} ")
                    sb.Append("function doToggleLightBoxScrollMain(hide) { ")
                    sb.Append("    if(hide){")
                    sb.Append("          $('.panel-description').getNiceScroll().hide();")
                    sb.Append("          $('.panel-tags').getNiceScroll().hide();")
                    sb.Append("          $('.panel-cast').getNiceScroll().hide();")
                    sb.Append("          $('.panel-mediaart').getNiceScroll().hide();")
                    sb.Append("          $('#panel-img-thumbnail-img-form').getNiceScroll().hide();")
                    sb.Append("      } else {")
                    sb.Append("          $('.panel-description').getNiceScroll().show();")
                    sb.Append("          $('.panel-tags').getNiceScroll().show();")
                    sb.Append("          $('.panel-cast').getNiceScroll().show();")
                    sb.Append("          $('.panel-mediaart').getNiceScroll().show();")
                    sb.Append("          $('#panel-img-thumbnail-img-form').getNiceScroll().show();")
                    sb.Append("      }")
                    sb.Append("} ")
                    sb.Append("function doToggleLightBoxScrollCast(hide) { ")
                    sb.Append("    if(hide){")
                    sb.Append("          $('#panel-castbio').getNiceScroll().hide();")
                    sb.Append("          $('#panel-castassigned').getNiceScroll().hide();")
                    sb.Append("      } else {")
                    sb.Append("          $('#panel-castbio').getNiceScroll().show();")
                    sb.Append("          $('#panel-castassigned').getNiceScroll().show();")
                    sb.Append("      }")
                    sb.Append("} ")
                    ' The cast download and web-link lookups are deferred by 500 and 600 ms, so
                    ' they run after the current event handler returns.
                    sb.Append("function autoDownloadCastInfoById(id) {")
                    sb.Append("  setTimeout(function(){window.external.autoDownloadCastInfo(id, 2, 2);}, 500); ")
                    sb.Append("} ")
                    sb.Append("function getCastWebLinksByTag(tag, category) {")
                    sb.Append("  setTimeout(function(){window.external.getCastWebLinksWrapper(tag, category);}, 600);")
                    sb.Append("} ")
                    ' Loads a lazy thumbnail only when the element is at least partly in view
                    ' (threshold 20). A random query string forces the browser to refetch the
                    ' image. The lazy class is removed once and the highlight state is re-synced
                    ' with the host. Preview generation and optional property loading are then
                    ' requested. Items out of view after the first visible one increment a
                    ' counter.
                    sb.Append(" function update_ezfp_image_src(id, position, videoProps){ ")
                    sb.Append("      if ( ezfpLayoutComplete == 1 ) { ")
                    sb.Append("          var vimgid = id + '_img'; ")
                    sb.Append("          if ( isPartialElementInViewport(document.getElementById(vimgid), 20) ) { ")
                    sb.Append("              ezfp_firstelement_inview = true; ")
                    sb.Append(" 	            var source = window.external.doGetVideoThumbnailSourceBySrc($('#' + vimgid).attr('data-original-src')); ")
                    sb.Append("              if (source != ''){")
                    sb.Append("                  var src = source + '?' + Math.random(); ")
                    sb.Append(" 		            $('#' + vimgid).attr(""src"", src); ")
                    sb.Append(" 		                if($('#' + vimgid).hasClass(""ezfp-lazy"")){ ")
                    sb.Append(" 		                    $('#' + vimgid).removeClass(""ezfp-lazy"");")
                    sb.Append(" 		                    window.external.toggleVideoHighlight(position, id, $('#' + id + '_mvtable').hasClass('mediaitemhighlight')); ")
                    sb.Append(" 		                } ")
                    sb.Append("              }")
                    sb.Append(" 	                window.external.doGenerateBackgroundVideoPreview(position, id); ")
                    sb.Append("              if (videoProps){")
                    sb.Append("                  window.external.doGetVideoProps(position, id); ")
                    sb.Append("              }")
                    sb.Append("          }else{ ")
                    sb.Append("              if (ezfp_firstelement_inview) {")
                    sb.Append("                  ezfp_checking_images_cnt += 1;")
                    sb.Append("              }")
                    sb.Append("          }")
                    sb.Append("      }")
                    sb.Append(" } ")
                    ' Returns 1 or 0 rather than a boolean, so the host reads a plain number.
                    sb.Append("function doesEZFPVideoExist(id) { ")
                    sb.Append("    if($('#' + id + '_td').length){return 1}else{return 0} ")
                    sb.Append("} ")
                    ' Guarded against re-entry by ezfp_checking_images. Each pass stops once more
                    ' than three items have been found out of view after the first visible one, so
                    ' it does not walk the whole page. Errors from single items are swallowed so
                    ' one bad item does not end the pass.
                    sb.Append(" function ezfp_is_image_visible(){ ")
                    sb.Append("  if (!ezfp_checking_images){ ")
                    sb.Append("      ezfp_checking_images = true; ")
                    sb.Append("      ezfp_firstelement_inview = false; ")
                    sb.Append("      ezfp_checking_images_cnt = 0; ")
                    sb.Append(" 	    $("".ezfp-lazy"").each(function(){  ")
                    sb.Append("          try{ ")
                    sb.Append("                  update_ezfp_image_src($(this).attr('data-id'), $(this).attr('data-position'), true); ")
                    sb.Append("                  if(ezfp_checking_images_cnt > 3){return false}; ")
                    sb.Append("          }catch(e){} ")
                    sb.Append(" 	    }); ")
                    sb.Append("      ezfp_checking_images = false; ")
                    sb.Append(" } ")
                    sb.Append(" } ")
                    sb.Append("$('#maincontainer').on('scroll', ezfp_is_image_visible);  ")
                    ' Forces overflow hidden only while measuring, then restores the original
                    ' style. Overflowing text is trimmed one character at a time with "..."
                    ' appended until it fits. If it would shrink to nothing, the full text is put
                    ' back.
                    sb.Append("        function checkOverflow(el){ ")
                    sb.Append("             var curOverflow = el.style.overflow; ")
                    sb.Append("                if ( !curOverflow || curOverflow === 'visible' ) ")
                    sb.Append("                   el.style.overflow = 'hidden'; ")
                    sb.Append("                var isOverflowing = el.clientWidth < el.scrollWidth || el.clientHeight < el.scrollHeight; ")
                    sb.Append(" if(isOverflowing){")
                    sb.Append("                    var text = $(el).text(); ")
                    sb.Append("                    var holdtext = text; ")
                    sb.Append("                    while(text.length > 0 && el.scrollHeight > el.clientHeight){ ")
                    sb.Append("                        text = text.substr(0, text.length - 1); ")
                    sb.Append("                        $(el).text(text + '...'); ")
                    sb.Append("                    } ")
                    sb.Append("                    if (text.length == 0){$(el).text(holdtext);} ")
                    sb.Append(" }")
                    sb.Append("                el.style.overflow = curOverflow; ")
                    sb.Append("                return isOverflowing; ")
                    sb.Append("        } ")
                    ' Shows the thumb or details view for every item, then relays out the isotope
                    ' grid so item sizes match.
                    sb.Append("        function ezfpShowVideoThumbnails(){ ")
                    sb.Append("          $.when( ")
                    sb.Append("              $('.detailsview').hide(), ")
                    sb.Append("              $('.thumbview').show() ")
                    sb.Append("          ).then(function () { ")
                    sb.Append("              $('#container').isotope( 'reLayout' ); ")
                    sb.Append("          });")
                    sb.Append("        } ")
                    sb.Append("        function ezfpShowVideoDetails(){ ")
                    sb.Append("          $.when( ")
                    sb.Append("              $('.thumbview').hide(), ")
                    sb.Append("              $('.detailsview').show() ")
                    sb.Append("          ).then(function () { ")
                    sb.Append("              $('#container').isotope( 'reLayout' ); ")
                    sb.Append("          });")
                    sb.Append("        } ")
                    ' Only acts in page view 1. It cancels a pending delayed expand and collapses
                    ' the item only if details are actually showing.
                    sb.Append("        function ezfpHideDetails(id){ ")
                    sb.Append("          if (ezfp_page_view == 1){ ")
                    sb.Append("              clearTimeout(setDetailsHoverTimeoutConst); ")
                    sb.Append("              if (ezfp_showing_details) { ezfp_showing_details = false; ezfpShowVideoThumbnailsById(id); } ")
                    sb.Append("          } ")
                    sb.Append("        } ")
                    ' Reverses every change made by ezfpShowVideoDetailsById. It then restores the
                    ' left and top values saved in data-left and data-top when the hover began,
                    ' undoing any nudging.
                    sb.Append("        function ezfpShowVideoThumbnailsById(id){ ")
                    sb.Append("          $.when( ")
                    sb.Append("              $('#' + id + '_mvtable').removeClass('detailhoveritemhighlight') ")
                    sb.Append("              , $('#' + id + '_adv').removeClass('detailhoveritemtexthighlight') ")
                    sb.Append("              , $('#' + id + '_mn').removeClass('detailhoveritemtexthighlight') ")
                    sb.Append("              , $('.mediaitemtextlink.m' + id).each(function(){ $(this).removeClass('detailhoveritemtexthighlight'); }) ")

                    sb.Append("              , $('#' + id + '_td').find('div.detailsview').each(function(){ $(this).hide(); }) ")
                    sb.Append("              , $('#' + id + '_td').find('div.thumbview').each(function(){ $(this).show(); }) ")
                    sb.Append("              , $('#' + id + '_td').find('div.ezfpisovideo.ezfpisocontainer-expanded').each(function(){ $(this).removeClass('ezfpisocontainer-expanded').addClass('ezfpisocontainer-collapsed'); }) ")
                    sb.Append("              , $('#' + id + '_tags').find('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('detailhovertagpagebuttonhighlight'); }) ")
                    sb.Append("              , $('#' + id + '_cast').find('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('detailhovertagpagebuttonhighlight'); }) ")
                    sb.Append("          ).then(function () { ")
                    sb.Append("              $('#' + id + '_td').css('z-index','auto'); ")
                    sb.Append("              $('#' + id + '_td').css('left', $('#' + id + '_td').attr('data-left')); ")
                    sb.Append("              $('#' + id + '_td').css('top', $('#' + id + '_td').attr('data-top')); ")
                    sb.Append("          });")
                    sb.Append("        } ")
                    ' Expands an item in place and raises its z-index. It then moves it left in
                    ' 10px steps until side 4 passes the viewport check, at most 101 steps
                    ' (_breakcnt breaks after passing 100). If side 3 fails, an item whose bottom
                    ' passes the container height grows the container and resizes the scrollbar
                    ' after 200 ms. Otherwise it moves up in 10px steps under the same limit.
                    sb.Append("        function ezfpShowVideoDetailsById(id){ ")
                    sb.Append("          var _breakcnt = 0; ")
                    sb.Append("          ezfp_showing_details = true; ")
                    sb.Append("          $.when( ")
                    sb.Append("              $('#' + id + '_mvtable').addClass('detailhoveritemhighlight') ")
                    sb.Append("              , $('#' + id + '_adv').addClass('detailhoveritemtexthighlight') ")
                    sb.Append("              , $('#' + id + '_mn').addClass('detailhoveritemtexthighlight') ")
                    sb.Append("              , $('.mediaitemtextlink.m' + id).each(function(){ $(this).addClass('detailhoveritemtexthighlight'); }) ")
                    sb.Append("              , $('#' + id + '_td').find('div.thumbview').each(function(){ $(this).hide(); }) ")
                    sb.Append("              , $('#' + id + '_td').find('div.detailsview').each(function(){ $(this).show(); }) ")
                    sb.Append("              , $('#' + id + '_td').find('div.ezfpisovideo.ezfpisocontainer-collapsed').each(function(){ $(this).removeClass('ezfpisocontainer-collapsed').addClass('ezfpisocontainer-expanded'); }) ")
                    sb.Append("              , $('#' + id + '_tags').find('.ezfp_tagpagebutton').each(function(){ $(this).addClass('detailhovertagpagebuttonhighlight'); }) ")
                    sb.Append("              , $('#' + id + '_cast').find('.ezfp_tagpagebutton').each(function(){ $(this).addClass('detailhovertagpagebuttonhighlight'); }) ")
                    sb.Append("          ).then(function () { ")
                    sb.Append("              $('#' + id + '_td').css('z-index','5000'); ")
                    sb.Append("              var _myElement = $('#' + id + '_td')[0]; ")
                    sb.Append("              var position = $(_myElement).position(); ")
                    sb.Append("              if (isElementSideInViewport(_myElement, 4, 'container', false) !== true){ ")
                    sb.Append("                  _breakcnt = 0; ")
                    sb.Append("                  while (isElementSideInViewport(_myElement, 4, 'container', false) !== true){ ")
                    sb.Append("                      $('#' + id + '_td').css('left', '-=10px'); ")
                    sb.Append("                      _breakcnt += 1; ")
                    sb.Append("                      if (_breakcnt > 100){break;} ")
                    sb.Append("                  } ")
                    sb.Append("              } ")
                    sb.Append("              if (isElementSideInViewport(_myElement, 3, 'container', false) !== true){ ")
                    sb.Append("                  var bottomPosition = (position.top + $(_myElement).height()); ")
                    sb.Append("                  if(bottomPosition >= $('#container').height()){ ")
                    sb.Append("                      $('#container').height(bottomPosition); setTimeout(function(){$('#maincontainer').getNiceScroll().resize();}, 200);")
                    sb.Append("                  } else {")
                    sb.Append("                      _breakcnt = 0; ")
                    sb.Append("                      while (isElementSideInViewport(_myElement, 3, 'container', false) !== true){ ")
                    sb.Append("                          $('#' + id + '_td').css('top', '-=10px'); ")
                    sb.Append("                          _breakcnt += 1; ")
                    sb.Append("                          if (_breakcnt > 100){break;} ")
                    sb.Append("                      } ")
                    sb.Append("                  } ")
                    sb.Append("              } ")
                    sb.Append("          });")
                    sb.Append("        } ")
                    ' Each title link is sized to its parent and trimmed once; removing the class
                    ' keeps later calls from processing it again.
                    sb.Append("        function formatVideoTitle(){ ")
                    sb.Append("          $('.videotitlelink').each(function(){ $(this).width($(this).parent().width()); ")
                    sb.Append("              $(this).removeClass('videotitlelink'); ")
                    sb.Append("          checkOverflow($('#' + this.id)[0]); ")
                    sb.Append("           });  ")
                    sb.Append("        } ")
                    ' Escape closes the cast view first when it is open, and otherwise the whole
                    ' lightbox.
                    sb.Append("      function backOutOfLightbox() { ")
                    sb.Append("                  if(lightboxShowingCast){")
                    sb.Append("                      $('#op-station').find('#ezfp-panel-header-close-cast').click();")
                    sb.Append(" 				    } else {")
                    sb.Append("                      $('#op-station').find('.op-bt-close').click();")
                    sb.Append(" 				    } ")
                    sb.Append("      } ")
                    sb.Append(" 		function isLightBoxCastOpen(){ ")
                    sb.Append("        if(lightboxShowingCast) { ")
                    sb.Append("          return 1;")
                    sb.Append(" 		  } else { ")
                    sb.Append("          return 0;")
                    sb.Append(" 		  } ")
                    sb.Append(" 		} ")
                    sb.Append(" 		function isLightBoxOpen(){ ")
                    sb.Append("        if($('#op-station').is(':visible')) { ")
                    sb.Append("          return 1;")
                    sb.Append(" 		  } else { ")
                    sb.Append("          return 0;")
                    sb.Append(" 		  } ")
                    sb.Append(" 		} ")
                    sb.Append(" 		function refreshOpenPanel(){ ")
                    sb.Append("        if($('#op-station').is(':visible')) { ")
                    sb.Append("          window.external.NavVideoThumbnailPanel($('#op-station').attr('data-position'));")
                    sb.Append(" 		  } ")
                    sb.Append(" 		} ")
                    ' The form height fills the window below the form's top. Example: a 900px
                    ' window with the form at 120px gives a 780px form.
                    sb.Append("        function resizeMyOpenPanelContainerHeight(){ ")
                    sb.Append("          var offset = $('#panel-img-thumbnail-img-form').offset();")
                    sb.Append(" 			var $newPanelHeight = $(window).height() - offset.top; ")
                    sb.Append(" 			$('#panel-img-thumbnail-img-form').css({'height':$newPanelHeight + 'px'}); ")
                    sb.Append(" }")
                    sb.Append("        function resizeMyOpenPanel(){ ")
                    sb.Append("          resizeMyOpenPanelContainerHeight();")
                    sb.Append("          resizeLightboxScrollContainers();")
                    sb.Append("        } ")
                    ' Delayed by 200 ms and skipped when the thumbnail panel is hidden.
                    sb.Append(" 		function resizeOpenPanel(){ ")
                    sb.Append("        if($('#panel-img-thumbnail').is(':visible')) { ")
                    sb.Append("          setTimeout(function(){")
                    sb.Append("              resizeMyOpenPanel();")
                    sb.Append(" 		    }, 200);")
                    sb.Append(" 		  } ")
                    sb.Append(" 		} ")
                    ' With smooth scrolling the grid and scrollbars are resized again after 500 ms
                    ' to catch late layout changes. A resize also rechecks lazy images and the
                    ' open panel.
                    sb.Append("function resizeMe(){ ")
                    sb.Append("             grid.resizeCanvas();")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        sb.Append("         $('.slick-viewport').getNiceScroll().resize();")
                        sb.Append("         $('#maincontainer').getNiceScroll().resize();")
                        sb.Append("         setTimeout(function(){grid.resizeCanvas(); $('.slick-viewport').getNiceScroll().resize(); $('#maincontainer').getNiceScroll().resize();}, 500);")
                    End If
                    sb.Append("        ezfp_is_image_visible();")
                    sb.Append("        resizeOpenPanel();")
                    sb.Append("} ")

                    ' The table layout gets scroll handlers here; the isotope layout runs its
                    ' follow-up work from doLayoutComplete instead.
                    If Not g_UseVideoISOLayout Then
                        doAddPageScrollEventHandlers(sb, True)
                    End If

                    If g_UseVideoISOLayout Then
                        ' Marks layout done so lazy loading can run. The image check and the
                        ' optional reselect are debounced to one call per 500 ms through
                        ' ezfp_layout_complete_timer. The panel-resize reselect is skipped in page
                        ' view 3 and cleared after each run.
                        sb.Append("function doLayoutComplete(){ ")
                        sb.Append("      ezfpLayoutComplete = 1; ")
                        sb.Append("      ezfp_iso_container_height = 0; ")
                        If frmSettings.chkSmoothScrolling.Checked Then
                            sb.Append("  $('#maincontainer').getNiceScroll().resize();")
                        End If
                        sb.Append("      resizeOpenPanel();")
                        sb.Append("      if (!ezfp_layout_complete_timer){ ")
                        sb.Append("          ezfp_layout_complete_timer = true; ")
                        sb.Append("          setTimeout(function(){")
                        sb.Append("              ezfp_layout_complete_timer = false; ")
                        sb.Append("              ezfp_is_image_visible(); ")
                        sb.Append("              if(ezfp_panel_resize_event && ezfp_page_view != 3){window.external.doShowLastSelectedVideo();}")
                        sb.Append("              ezfp_panel_resize_event = false; ")
                        sb.Append("          }, 500);")
                        sb.Append("      }")
                        sb.Append("}")
                        ' Items are sorted by their data-position attribute parsed in base 10, so
                        ' page order is kept when items are appended.
                        sb.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true, ")
                        sb.Append("  getSortData : {")
                        sb.Append("    position : function ( $elem ) {")
                        sb.Append("      return parseInt( $elem.attr('data-position'), 10 );")
                        sb.Append("    }")
                        sb.Append("  }")
                        sb.Append("}); ")
                        ' Removes from the grid every filtered item whose data-id matches.
                        sb.Append("function removeIsotopeItem(id){")
                        sb.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                        sb.Append("$sortedItems.each(function(){")
                        sb.Append("  if (id == $(this).attr('data-id')){")
                        sb.Append("      $('#container').isotope( 'remove', $(this) );")
                        sb.Append("  }")
                        sb.Append("});}")
                    End If

                    sb.Append("$(document).ready(function() { ")
                    sb.Append("$('.ezfp-tooltip').tooltip({trigger : 'hover'});")

                    If showTips1(False) Then
                        sb.Append("ezfpToggleDisplayOptionsPanel(); ")
                    End If

                    ' The loading icon is only needed when other pages can be loaded.
                    If pagecnt > 1 Then
                        sb.Append("doShowEZFPLoadingIcon();")
                    End If

                    sb.Append("ezfp_is_image_visible();")

                    sb.Append("function playMediaVideo(pos) { ")
                    sb.Append("          window.external.doClickMovieThumbnail(0, pos); ")
                    sb.Append("} ")

                    ' Keys are bound under the op-panel namespace so unbinding removes only these
                    ' handlers. Escape (27) backs out. Left (37) and right (39) move to the
                    ' positions stored on the nav chevrons, but not while the cast view is open.
                    sb.Append("function openPanelBindKeys() { ")
                    sb.Append(" $(document).bind('keydown.op-panel', function (e) { ")
                    sb.Append(" 				var key = e.keyCode; ")
                    sb.Append(" 				if (key === 27) { ")
                    sb.Append(" 					e.preventDefault(); ")
                    sb.Append(" 					backOutOfLightbox(); ")
                    sb.Append(" 				} ")
                    sb.Append("              if(!lightboxShowingCast){")
                    sb.Append(" 						if (key === 37) { ")
                    sb.Append(" 							e.preventDefault(); ")
                    sb.Append("                          window.external.NavVideoThumbnailPanel($('#ezfp-panel-navleft').attr('data-position'));")
                    sb.Append(" 						} else if (key === 39) { ")
                    sb.Append(" 							e.preventDefault(); ")
                    sb.Append("                          window.external.NavVideoThumbnailPanel($('#ezfp-panel-navright').attr('data-position'));")
                    sb.Append(" 						} ")
                    sb.Append("                  } ")
                    sb.Append(" 				}); ")
                    sb.Append("} ")

                    sb.Append("function openPanelUnBindKeys() { ")
                    sb.Append(" $(document).unbind('keydown.op-panel');")
                    sb.Append("} ")

                    ' Opening the lightbox binds its keys, resets cast mode and disables host
                    ' keyboard navigation and the context menu. Closing reverses this, hides the
                    ' lightbox scrollbars and relays out and resizes the page.
                    sb.Append(" $('body').openpanel({ ")
                    sb.Append("  enableKeys:true")
                    sb.Append("  ,beforeOpen: function() {openPanelBindKeys(); lightboxShowingCast = false; window.external.doToggleKeyboardNavWrapper(2); window.external.doToggleEZFPMainWindowContextMenu(0);}")
                    sb.Append("  ,afterClose: function() {openPanelUnBindKeys(); window.external.doToggleKeyboardNavWrapper(3); window.external.doToggleEZFPMainWindowContextMenu(1); doToggleLightBoxScrollMain(true); $('#container').isotope('reLayout'); resizeMe();}")
                    sb.Append("  }); ")

                    doAddSelectable(sb, mediaTypes.movie, True)

                    doAddVideoPageMenuClickEventHandlers(sb, True)
                    ' Page links call the host with t and the clicked page joined by a colon.
                    ' Example: t "abc" and data-page 4 pass 'abc:4'. t sits inside single quotes
                    ' in the script.
                    doAddPageNavClickEventHandlers(sb, "window.external.doMovieNavigate(1, '" & t & ":' + $(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(sb, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(sb, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)
                    doAddHeaderMenuEvents(sb, True)
                    doAddPageNavEvents(sb, True)
                    doAddResizeEvent(sb, True, True, True)

                    If videoPageView <> pageViewType.simplelist Then
                        sb.Append(" formatVideoTitle(); ")
                        If g_UseVideoISOLayout Then
                            sb.Append(" $('#container').isotope('reLayout'); ")
                        End If
                    End If

                    sb.Append("$('body').disableSelection();")

                    If frmSettings.chkSmoothScrolling.Checked Then
                        addNiceScrollParams(sb, "#maincontainer", True, False, False, -1, 10000, -1, "")
                        addNiceScrollParams(sb, ".slick-viewport", True, False, False, -1, 10000, -1, "")
                    End If

                    ' All item handlers are delegated from body, so items added later by load-more
                    ' also respond. Right-click selects with mode 1 and a plain click with mode 2.
                    ' The stopPropagation calls keep inner buttons from also firing the item
                    ' click.
                    sb.Append("  $('body').on('contextmenu', '" & iso_object & "', function(){ ")
                    sb.Append("      window.external.doSelectMovie($(this).attr('data-position'), 1); ")
                    sb.Append("  }).on('click', '" & iso_object & "', function(){ ")
                    sb.Append("      window.external.doSelectMovie($(this).attr('data-position'), 2); ")
                    sb.Append("  }).on('click', 'img.ezfphoverview', function(event){ ")
                    sb.Append("      $('#' + ezfp_hoverpreviewid + '_img').click();")
                    ' A click with Ctrl or Shift is not treated as play and is left to bubble to
                    ' the selection handler.
                    sb.Append("  }).on('click', 'img.mediaitem', function(event){ ")
                    sb.Append("      if (!event.ctrlKey && !event.shiftKey){ ")
                    sb.Append("          playMediaVideo($(this).attr('data-position')); ")
                    sb.Append("          event.stopPropagation();")
                    sb.Append("      } ")
                    sb.Append("  }).on('click', 'span.ezfp-vplay, span.ezfp-hover-overlay', function(event){ ")
                    sb.Append("      if (!event.ctrlKey && !event.shiftKey){ ")
                    sb.Append("          playMediaVideo($(this).parents('" & iso_object & "').last().attr('data-position')); ")
                    sb.Append("          event.stopPropagation();")
                    sb.Append("      } ")
                    sb.Append(addSelectionCheckboxClickEvent("      window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 9);"))
                    sb.Append("  }).on('click', '.ezfp-vinfo', function(event){ ")
                    sb.Append("      window.external.doShowMovieInfo($(this).parents('" & iso_object & "').last().attr('data-id'));")
                    sb.Append("      event.stopPropagation();")
                    sb.Append("  }).on('click', '.ezfp-vthumbnail', function(event){ ")
                    sb.Append("      window.external.doShowVideoThumbnail(0, $(this).parents('" & iso_object & "').last().attr('data-id'), $(this).parents('" & iso_object & "').last().attr('data-position'));")
                    sb.Append("      event.stopPropagation();")
                    sb.Append("  }).on('click', '.ezfp-vthumbnail-sheet', function(event){ ")
                    sb.Append("      window.external.doShowVideoThumbnail(1, $(this).parents('" & iso_object & "').last().attr('data-id'), $(this).parents('" & iso_object & "').last().attr('data-position')); event.stopPropagation();")
                    sb.Append("  }).on('click', '.ezfp-watch-later', function(event){ ")
                    sb.Append("      window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 1); ")
                    sb.Append("      window.external.doAddToWatchLater($(this).attr('data-wl')); event.stopPropagation();")
                    ' On hover the band and overlay are shown. The duration label is hidden when
                    ' it collides with the info element. A thumbnail preview is requested from the
                    ' host when previews are enabled (anividpreview > 0). Mouseleave undoes each
                    ' change and stops the preview.
                    sb.Append("  }).on('mouseenter', 'div.mediaitem', function(){ ")
                    sb.Append("    var mid = $(this).attr('data-id'); ")
                    sb.Append("    var pid = $(this).attr('data-position'); ")
                    sb.Append(" $('#v' + mid + '_div_band').css('display','inline');  ")
                    sb.Append(" $('#v' + mid + '_hd').css('visibility','hidden');  ")
                    sb.Append(" if (collision($('#v' + mid + '_info'), $('#v' + mid + '_durdiv'))) {$('#v' + mid + '_durdiv').hide();}")
                    sb.Append(" if ($('#v' + mid + '_div_band').hasClass('ezfp-btband-video')){  ")
                    sb.Append("      $('#v' + mid + '_durdiv').css('background', 'none');  ")
                    sb.Append(" }  ")
                    sb.Append("     $('#' + mid + '_img_overlay').css('visibility', 'visible'); ")
                    sb.Append("     if (anividpreview > 0) {window.external.doMovieThumbPreview(1, mid, pid);} ")
                    sb.Append("  }).on('mouseleave', 'div.mediaitem', function(){ ")
                    sb.Append("   var mid = $(this).attr('data-id'); ")
                    sb.Append(" $('#v' + mid + '_div_band').css('display','none');  ")
                    sb.Append(" $('#v' + mid + '_hd').css('visibility','visible');  ")
                    sb.Append(" if ($('#v' + mid + '_div_band').hasClass('ezfp-btband-video')){  ")
                    sb.Append("      $('#v' + mid + '_durdiv').css('background', 'url(../graphics/black75.png)');  ")
                    sb.Append(" }  ")
                    sb.Append("    collapseTagHover(); ")
                    sb.Append(" $('#v' + mid + '_durdiv').show(); ")
                    sb.Append("     $('#' + mid + '_img_overlay').css('visibility', 'hidden'); ")
                    sb.Append("     if (anividpreview > 0) {window.external.doMovieThumbPreview(0, 0, 0);} ")
                    ' Records the hovered item for showActiveMovieInfo and loads its thumbnail at
                    ' once if it is still lazy.
                    sb.Append("  }).on('mouseenter', '" & iso_object & "', function(){ ")
                    sb.Append("      activemovie_id = $(this).attr('data-id'); ")
                    sb.Append("      activemovie_position = $(this).attr('data-position'); ")
                    sb.Append(" 	    if($('#' + activemovie_id + '_img').hasClass(""ezfp-lazy"")){ ")
                    sb.Append("          update_ezfp_image_src($(this).attr('data-id'), $(this).attr('data-position'), true); ")
                    sb.Append("      }")

                    sb.Append("  }).on('mouseleave', '" & iso_object & "', function(){ ")
                    sb.Append("      ezfpHideDetails($(this).attr('data-id')); ")
                    ' Expansion waits 300 ms, cancelled on leave through ezfpHideDetails. The
                    ' current left and top are saved first so the collapse can restore them.
                    sb.Append("  }).on('mouseenter', '.ezfp-vdetails', function(){ ")
                    sb.Append("      if (ezfp_page_view == 1 && ezfp_showing_details !== true){ ")
                    sb.Append("          var vid = $(this).parents('" & iso_object & "').last().attr('data-id'); ")
                    sb.Append("          $('#' + vid + '_td').attr('data-left' , $('#' + vid + '_td').css('left')); ")
                    sb.Append("          $('#' + vid + '_td').attr('data-top' , $('#' + vid + '_td').css('top')); ")
                    sb.Append("          setDetailsHoverTimeoutConst = setTimeout(function(){")
                    sb.Append("              ezfpShowVideoDetailsById(vid); ")
                    sb.Append("          }, 300); ")
                    sb.Append("      } ")
                    sb.Append("  }).on('mouseleave', '.ezfp-vdetails', function(){ ")
                    sb.Append("      if (ezfp_showing_details !== true){ ")
                    sb.Append("          ezfpHideDetails($(this).parents('" & iso_object & "').last().attr('data-id')); ")
                    sb.Append("      } ")
                    ' Clears lightboxMouseScroll while the pointer is over a scrollable lightbox
                    ' panel and sets it back on leave.
                    sb.Append("  }).on('mouseenter', '.panel-description, .panel-tags, .panel-cast, .panel-mediaart', function(){ ")
                    sb.Append("     lightboxMouseScroll = false; ")
                    sb.Append("  }).on('mouseleave', '.panel-description, .panel-tags, .panel-cast, .panel-mediaart', function(){ ")
                    sb.Append("     lightboxMouseScroll = true; ")
                    sb.Append("  }).on('click', '.panel-castassigned div.ezfp-row', function(){  ")
                    sb.Append("  window.external.doNavMediaItemWrapper($(this).text(), $(this).attr('data-type'), $(this).attr('data-id'));")
                    sb.Append("  }).on('click', '.panel-img-thumbnail-img, .mediaart', function(){ ")
                    sb.Append("     window.external.showLightBoxCastImage($(this).attr('src')); ")
                    sb.Append("  }).on('click', '#ezfp-panel-header-close-cast', function(event){ ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("      window.external.hideLightBoxCastBio();")
                    sb.Append("  }).on('click', '.cast', function(){ ")
                    sb.Append("     lightboxShowingCast = true; ")
                    sb.Append("     window.external.showLightBoxCastBio($(this).parents('.mcontainer').last().attr('data-id')); ")
                    sb.Append("  }).on('click', '.cast-options', function(){ ")
                    sb.Append("      window.external.searchLightBoxCast($(this).parent().attr('data-id')); ")
                    sb.Append("  }).on('mouseenter', 'div.mcontainer', function(){ ")
                    sb.Append("      $('#cast-options-' + $(this).attr('data-id')).css('visibility','visible'); ")
                    sb.Append("  }).on('mouseleave', 'div.mcontainer', function(){ ")
                    sb.Append("      $('#cast-options-' + $(this).attr('data-id')).css('visibility','hidden'); ")
                    sb.Append("  }).on('click', '.panel-container-edit', function(){ ")
                    ' The last argument tells the host which lightbox view is active: 2 for cast,
                    ' 1 for the video.
                    sb.Append("      window.external.lightboxPanelButtonEvent($(this).attr('data-id'), 1, (lightboxShowingCast ? 2 : 1));")
                    sb.Append("  }).on('click', '.panel-container-download', function(){ ")
                    sb.Append("      window.external.lightboxPanelButtonEvent($(this).attr('data-id'), 2, (lightboxShowingCast ? 2 : 1));")
                    sb.Append("  }).on('click', '.lightbox-rating', function(){ ")
                    sb.Append("     window.external.doSetContentRating($(this).attr('data-x'), $(this).attr('data-id')); ")
                    sb.Append("  }).on('click', 'span.gimage-container', function(event){ ")
                    sb.Append("      playMediaVideo($(this).attr('data-position')); ")
                    sb.Append("      event.stopPropagation();")
                    sb.Append("  }).on('mouseenter', 'span.gimage-container', function(){ ")
                    sb.Append("    var mid = $(this).attr('data-id'); ")
                    sb.Append("     $('#g' + mid + '_img_overlay').css('visibility', 'visible'); ")
                    sb.Append("  }).on('mouseleave', 'span.gimage-container', function(){ ")
                    sb.Append("    var mid = $(this).attr('data-id'); ")
                    sb.Append("     $('#g' + mid + '_img_overlay').css('visibility', 'hidden'); ")
                    sb.Append("  }).on('mouseenter', 'div.slick-row', function(){ ")
                    sb.Append("     $(this).addClass('ezfp-row-hover'); ")
                    sb.Append("  }).on('mouseleave', 'div.slick-row', function(){ ")
                    sb.Append("     $(this).removeClass('ezfp-row-hover'); ")
                    sb.Append("  }).on('click', 'div.vro', function(event){ ")
                    sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'div.vrf', function(event){ ")
                    sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'div.vrh', function(event){ ")
                    sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'div.ezfpvpath', function(event){ ")
                    sb.Append("     window.external.doShowVideoByPath($(this).parents('" & iso_object & "').last().attr('data-position'), $(this).parents('" & iso_object & "').last().attr('data-id')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'div.ezfpgvpath', function(event){ ")
                    sb.Append("     window.external.doShowVideoByPath($(this).attr('data-position'), $(this).attr('data-id')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'span.ezfpvcategory', function(){ ")
                    sb.Append("      window.external.doShowVideoByCategory($(this).parents('" & iso_object & "').last().attr('data-position')); ")
                    sb.Append("  }).on('click', 'span.ezfpgvcategory', function(){ ")
                    sb.Append("      window.external.doShowVideoByCategory($(this).attr('data-position')); ")
                    sb.Append("  }).on('click', 'span.ezfp-add-tag', function(event){ ")
                    sb.Append("     window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 2); ")
                    sb.Append("     window.external.doAddNewTagToMedia(); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'span.ezfp-edit-tags', function(event){ ")
                    sb.Append("     window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 2); ")
                    sb.Append("     window.external.doShowMovieInfo($(this).parents('" & iso_object & "').last().attr('data-id'), 2);")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'span.ezrating', function(event){ ")
                    sb.Append("     window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 2); ")
                    sb.Append("     window.external.doSetContentRating($(this).attr('data-x'), $(this).parents('" & iso_object & "').last().attr('data-id')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', 'div.ezfp-loadnext', function(){ ")
                    sb.Append("     doShowEZFPLoading(1, ezfp_next_page); ")
                    sb.Append("  }).on('click', 'div.ezfp-loadprev', function(){ ")
                    sb.Append("     doShowEZFPLoading(2, ezfp_prev_page); ")
                    sb.Append("  }).on('click', 'span#ezfp-vid-dogotopage', function(){ ")
                    ' Current page and page count are written in when the page is built, so they
                    ' stay fixed for the life of this page.
                    sb.Append("     window.external.doGotoVideoPage(" & page & ", " & pagecnt & ", 1); ")
                    sb.Append("  }).on('click', 'span.ezfp-clip-overlay', function(event){ ")
                    sb.Append("     window.external.doShowVideoBookmarks($(this).attr('data-id')); ")
                    sb.Append("     event.stopPropagation(); ")
                    ' Shows the box as checked, selects the item, then asks the host to purge its
                    ' duplicates.
                    sb.Append("  }).on('click', 'img.ezfp-dupecheck', function(){ ")
                    sb.Append("     $(this).attr('src','../graphics/ezfp_checkbox_on.png'); ")
                    sb.Append("     window.external.doSelectMovie($(this).parents('" & iso_object & "').last().attr('data-position'), 2); ")
                    sb.Append("     window.external.doPurgeDuplicateVideos($(this).parents('" & iso_object & "').last().attr('data-id')); ")
                    sb.Append("  }).on('click', 'span.ezfp-panel-nav', function(event){ ")
                    sb.Append("     window.external.NavVideoThumbnailPanel($(this).attr('data-position')); ")
                    sb.Append("     event.stopPropagation(); ")
                    sb.Append("  }).on('click', '#ezfp-panel-play-p, #ezfp-panel-play-l', function(event){ ")
                    sb.Append("     window.external.doClickMovieThumbnail(1, $(this).parent().attr('data-position'));")
                    sb.Append("     event.stopPropagation(); ")
                    ' After hovering 500 ms the image's max-height is saved and lifted to 100%.
                    ' data-max marks the enlarged state so leaving restores the saved value only
                    ' if it was applied; leaving also cancels a pending timer.
                    sb.Append("  }).on('mouseenter', '#panel-img-thumbnail-div-p', function(){ ")
                    sb.Append("     $('#ezfp-panel-play-p').show(); ")
                    sb.Append("     lightboxImageResizeTimer = setTimeout(function(){")
                    sb.Append("          if($('#panel-img-thumbnail-img-p').attr('data-max') == '0') {")
                    sb.Append("              $('#panel-img-thumbnail-img-p').attr('data-max', '1');")
                    sb.Append("              $('#panel-img-thumbnail-img-p').attr('data-maxheight',$('#panel-img-thumbnail-img-p').css('max-height')); ")
                    sb.Append("              $('#panel-img-thumbnail-img-p').css('max-height','100%'); ")
                    sb.Append("          }")
                    sb.Append("     }, 500);")
                    sb.Append("  }).on('mouseleave', '#panel-img-thumbnail-div-p', function(){ ")
                    sb.Append("     $('#ezfp-panel-play-p').hide(); ")
                    sb.Append("     clearTimeout(lightboxImageResizeTimer); ")
                    sb.Append("     if($('#panel-img-thumbnail-img-p').attr('data-max') == '1') {")
                    sb.Append("          $('#panel-img-thumbnail-img-p').attr('data-max', '0');")
                    sb.Append("          $('#panel-img-thumbnail-img-p').css('max-height',$('#panel-img-thumbnail-img-p').attr('data-maxheight')); ")
                    sb.Append("     }")
                    ' Same 500 ms hover rule for the other panel, but it widens the image column
                    ' from 7 to 12 and hides the text column instead of changing max-height.
                    sb.Append("  }).on('mouseenter', '#panel-img-thumbnail-div-l', function(){ ")
                    sb.Append("     $('#ezfp-panel-play-l').show(); ")
                    sb.Append("     lightboxImageResizeTimer = setTimeout(function(){")
                    sb.Append("          if($('#panel-img-thumbnail-img-l').attr('data-max') == '0') {")
                    sb.Append("              $('#panel-img-thumbnail-img-l').attr('data-max', '1');")
                    sb.Append("              $('#panel-col-l-1').removeClass('col-xs-7').addClass('col-xs-12'); ")
                    sb.Append("              $('#panel-col-l-2').css('display', 'none'); ")
                    sb.Append("          }")
                    sb.Append("     }, 500);")
                    sb.Append("  }).on('mouseleave', '#panel-img-thumbnail-div-l', function(){ ")
                    sb.Append("     $('#ezfp-panel-play-l').hide(); ")
                    sb.Append("     clearTimeout(lightboxImageResizeTimer); ")
                    sb.Append("     if($('#panel-img-thumbnail-img-l').attr('data-max') == '1') {")
                    sb.Append("          $('#panel-img-thumbnail-img-l').attr('data-max', '0');")
                    sb.Append("          $('#panel-col-l-1').removeClass('col-xs-12').addClass('col-xs-7'); ")
                    sb.Append("          $('#panel-col-l-2').css('display', 'block'); ")
                    sb.Append("     }")
                    sb.Append("  }); ")

                    doAddTagEventListeners(sb, True, "", "$(this).parents('" & iso_object & "').last()", True, "_mvtable")
                    doAddEditableFieldEvents(sb, 0, True)
                    doAddMediaFilterListeners(sb, 0, True)
                    doAddVideoBreadCrumbListeners(sb, 1, True)
                    doAddPlaylistLinkEventListeners(sb, True)

                    ' The message is placed inside double quotes as given; it is cleared after the
                    ' page is built so it shows once.
                    If g_EZFPMessage.Trim.Length > 0 Then
                        sb.Append("  showEZFPInfoMessage(""" & g_EZFPMessage & """); ")
                    End If

                    ' g_EZFPMessageElement must contain UDELIM, because its first two parts are
                    ' read by index.
                    If g_EZFPMessageElement.Trim.Length > 0 Then
                        sb.Append("  showEZFPInfoMessageElement(""" & Split(g_EZFPMessageElement, UDELIM)(0) & """,""" & Split(g_EZFPMessageElement, UDELIM)(1) & """); ")
                    End If

                    If g_EZFPFindLastVideo = True Then
                        g_EZFPFindLastVideo = False
                        sb.Append("  window.external.moveToLastMoviePosition(); ")
                    End If

                    sb.Append("  }); ")
                    sb.Append("</script>")

                    ' Lightbox markup with three containers, for cast (c) and two video layouts (p
                    ' and l). The nav chevrons start at position 0 and are read by the arrow-key
                    ' and click handlers.
                    sb.Append("<div id=""op-station"" class=""op-station-overflow"" data-id=""0"" data-position=""0""> ")
                    sb.Append("  <div id=""panel-img-thumbnail"" class=""op-panel"" style=""overflow:hidden;""> ")
                    sb.Append("  <div id=""panel-img-thumbnail-background""></div>")
                    sb.Append("   <div class=""op-panelctrl"" id=""op-panelctrl""> ")
                    sb.Append("    <div id=""ezfp-panel-header-close-cast"" class=""op-panelbt floatright""> ")
                    sb.Append("      <span class=""glyphicon glyphicon-remove ezfp-panel-header-close""></span>")
                    sb.Append("    </div> ")
                    sb.Append("    <div data-close=""panel-img-thumbnail"" id=""ezfp-panel-header-close-main"" class=""op-panelbt op-bt-close floatright""> ")
                    sb.Append("      <span class=""glyphicon glyphicon-remove ezfp-panel-header-close""></span>")
                    sb.Append("    </div> ")
                    sb.Append("    <div class=""clearspace""></div> ")
                    sb.Append("  </div> ")
                    sb.Append("  <div id=""panel-img-thumbnail-img-form"" class=""op-panelform""> ")
                    sb.Append("      <span data-position=""0"" id=""ezfp-panel-navleft"" class=""glyphicon glyphicon-chevron-left ezfp-panel-nav""></span>")
                    sb.Append("      <div id=""panel-img-thumbnail-img-div"" class=""panel-img-thumbnail-img-div"">")
                    sb.Append("              <div class=""container panel-container"" id=""panel-container-c"" data-main-id=""""> ")
                    sb.Append(addLightBoxButtons("download cast info", "panel-container-download-cast", "panel-container-edit-cast"))
                    sb.Append("                      <div class=""row""> ")
                    sb.Append("                          <div class=""col-xs-6"">")
                    sb.Append(getLightBoxRowColumnDetailByType("castimage", "c"))
                    sb.Append(getLightBoxRowColumnDetailByType("castweblinks", "c"))
                    sb.Append("                          </div>")
                    sb.Append("                          <div class=""col-xs-6 col-lpadding-40"">")
                    sb.Append(getLightBoxRowColumnDetailByType("castname", "c"))
                    sb.Append(getLightBoxRowColumnDetailByType("castcharacter", "c"))
                    sb.Append(getLightBoxRowColumnDetailByType("castbio", "c"))
                    sb.Append(getLightBoxRowColumnDetailByType("castassigned", "c"))
                    sb.Append("                          </div>")
                    sb.Append("                      </div>")
                    sb.Append("              </div>")
                    sb.Append("              <div class=""container panel-container"" id=""panel-container-p""> ")
                    sb.Append(addLightBoxButtons("download info for this video", "", ""))
                    sb.Append("                      <div class=""row""> ")
                    sb.Append("                          <div class=""col-xs-6"">")
                    sb.Append(getLightBoxRowColumnDetailByType("image", "p"))
                    sb.Append(getLightBoxRowColumnDetailByType("mediaart", "p"))
                    sb.Append("                          </div>")
                    sb.Append("                          <div class=""col-xs-6 col-lpadding-40"">")
                    sb.Append(getLightBoxRowColumnDetailByType("title", "p"))
                    sb.Append(getLightBoxRowColumnDetailByType("filename", "p"))
                    sb.Append(getLightBoxRowColumnDetailByType("details", "p"))
                    sb.Append(getLightBoxRowColumnDetailByType("description", "p"))
                    sb.Append(getLightBoxRowColumnDetailByType("tags", "p"))
                    sb.Append("                          </div>")
                    sb.Append("                      </div>")
                    sb.Append(getLightBoxRowColumnDetailByType("cast", "p"))
                    sb.Append("              </div>")
                    sb.Append("              <div class=""container panel-container"" id=""panel-container-l""> ")
                    sb.Append(addLightBoxButtons("download info for this video", "", ""))
                    sb.Append("                      <div class=""row""> ")
                    sb.Append("                          <div class=""col-xs-7"" id=""panel-col-l-1"">")
                    sb.Append(getLightBoxRowColumnDetailByType("image", "l"))
                    sb.Append(getLightBoxRowColumnDetailByType("mediaart", "l"))
                    sb.Append("                          </div>")
                    sb.Append("                          <div class=""col-xs-5 col-lpadding-40"" id=""panel-col-l-2"">")
                    sb.Append(getLightBoxRowColumnDetailByType("title", "l"))
                    sb.Append(getLightBoxRowColumnDetailByType("filename", "l"))
                    sb.Append(getLightBoxRowColumnDetailByType("details", "l"))
                    sb.Append(getLightBoxRowColumnDetailByType("description", "l"))
                    sb.Append(getLightBoxRowColumnDetailByType("tags", "l"))
                    sb.Append("                          </div>")
                    sb.Append("                      </div>")
                    sb.Append(getLightBoxRowColumnDetailByType("cast", "l"))
                    sb.Append("              </div>")
                    sb.Append("      </div>")
                    sb.Append("      <span data-position=""0"" id=""ezfp-panel-navright"" class=""glyphicon glyphicon-chevron-right ezfp-panel-nav""></span>")
                    sb.Append("   </div> ")
                    sb.Append("  </div> ")
                    sb.Append("</div> ")

                    ' Hidden tab that refers to the thumbnail panel by data-panelid.
                    sb.Append("<div style=""display:none;"" id=""open-panel-img-thumbnail"" class=""op-tab"" data-panelid=""panel-img-thumbnail"" data-pos=""""></div>")
                End If
            End If

            If Not loadmore Then
                sb.Append("</body></html>")
            End If
        End If

        If Not loadmore Then

            ' Navigation targets whichever browser is visible. WebBrowser3 is then hidden, so
            ' later navigations use WebBrowser1.
            Dim wb As WebBrowser = If(WebBrowser3.Visible, WebBrowser3, WebBrowser1)
            ' Passes 0 when the video page was already showing before this call, and -1 otherwise.
            doMaskDisplayForNavigate(wb, pnlVideoWeb, Me, swipeVideoWeb, If(iLastVideoPage = 2, 0, -1))

            WebBrowser3.Visible = False

            ' The page is always navigated from this temp file, so each full build overwrites the
            ' previous one.
            QuickWriteFile(LocalAppDataTempFolder & "\videolibrary.htm", sb.ToString, False, False)

            If bypasswait Then
                wNav(LocalAppDataTempFolder & "\videolibrary.htm")
            Else
                ' Waits until bWebWait is cleared or elapsedTime exceeds 4, pumping messages so
                ' the navigation events that clear the flag can run.
                elapsedTimerInit()
                bWebWait = True
                wNav(LocalAppDataTempFolder & "\videolibrary.htm")
                While bWebWait
                    If elapsedTime() > 4 Then Exit While
                    DoEvents(False)
                End While
            End If

            ' A second navigation with a fragment scrolls to the requested anchor after the page
            ' has loaded.
            If Not navInline = "" Then
                wNav(LocalAppDataTempFolder & "\videolibrary.htm" & "#" & navInline)
            End If
            doToggleShowingScenesPanel(False)
            If rememberLastPosition Then
                moveToLastMoviePosition()
            End If


            If mediaType = mediaTypes.movies Then
                ' Started only when idle, because a BackgroundWorker throws if RunWorkerAsync is
                ' called while it is busy.
                If Not bgwDidYYouKnow.IsBusy Then
                    bgwDidYYouKnow.RunWorkerAsync(1)
                End If
            End If

        Else

            Select Case loadmoreType
                Case 1
                    ' The cached page is used at most once; the flag is cleared before the cached
                    ' HTML is passed on.
                    If g_videoDisplayObject.hasValidCachePage Then
                        g_videoDisplayObject.hasValidCachePage = False
                        doVideoPageLoadNextPage(g_videoDisplayObject.nextVideoPageHTML, page, g_videoDisplayObject.totalpages)
                    Else
                        doVideoPageLoadNextPage(sb, page, g_videoDisplayObject.totalpages)
                    End If
                Case 2
                    doVideoPageLoadPrevPage(sb, page, g_videoDisplayObject.totalpages)
            End Select

            ' Runs for every load-more call so the next and previous buttons match the current
            ' page against the total pages.
            doRemoveNextPrevPageButtons(page, g_videoDisplayObject.totalpages, WebBrowser1)

        End If

        sb = Nothing
        ' Cleared after each build, so an info message appears on one page only.
        g_EZFPMessage = ""
        If EZFPCurrentMediaInfo_Videos.Count = 1 And Not bFindImgDuplicates And Not loadmore Then
            checkFolderForMP3s(EZFPCurrentMediaInfo_Videos.Values(0).path, False)
        End If

        ' Runs for full and load-more builds alike, but is skipped when the early jump to the end
        ' label is taken.
        doRunPageLoadedTasks()
        doVideoPageLoadedComplete()

        ' The duplicates hint is shown once per search because its flag is cleared first. Simple
        ' list view is switched away from before the hint because that view hides the thumbnail
        ' container holding the keep checkboxes.
        If bFindVidDuplicates Then
            If bFindVidDuplicatesMsg Then
                bFindVidDuplicatesMsg = False
                If g_videoGridTotalItems > 0 Then
                    If videoPageView = pageViewType.simplelist Then
                        doMovieOptions("pageview1")
                    End If
                    frmEZFPMessageBox.showEZFPMsgBox("Duplicate searching complete" & vbNewLine & vbNewLine &
                                                "Click the <b>Keep this video</b> checkbox above the video you want to keep and you'll be prompted to confirm deletion of its duplicates." & vbNewLine & vbNewLine &
                                                "All tags will be combined and assigned to the videos that are kept.",
                                                MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "",
                                                True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If
        End If

' Target of the early exit taken when the requested movie is already visible.
jumpOutnoVideosFound:

    End Sub

#End Region

End Class
