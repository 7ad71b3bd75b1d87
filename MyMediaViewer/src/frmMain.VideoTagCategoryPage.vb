' Builds the web view for one video tag category. It reads the category's tag names, applies the
' tag filter, splits the result into pages and renders one page of tag thumbnails as HTML. On a
' full build, the whole document is written to videolibrary.htm in the local temp folder and
' loaded into WebBrowser1, with its CSS, scripts and jQuery/isotope event wiring. On a load-more
' call, only the item markup is built and injected into the open page through execJSScript:
' appended for the next page, or prepended for the previous one. The page script calls back into
' the form through window.external, using the data-position and data-tagcategoryidx attributes
' stored on each item.
Imports System.Runtime.InteropServices
Imports System.Text.Encoding
Imports System.Text
Imports System.Data.SqlClient
Imports gTrackBar
Imports HtmlAgilityPack
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions

Partial Public Class frmMain

    Inherits EZFPExtendedForm


    Implements FormSnapToggleFullScreen

#Region "HTML"

    ''' <summary>
    ''' Passing -1 for tagcategoryidx reuses the last category, and a page of 0 or less reuses the
    ''' remembered page. With loadmore True, loadmoreType 1 appends the next page and loadmoreType 2
    ''' prepends the previous one. A load-more call relies on an earlier full build having filled
    ''' g_VideoTagCategory and counted the pages.
    ''' </summary>
    Public Sub doGenerateVideoTagCategoryPage(tagcategoryidx As Integer, page As Integer, Optional loadmore As Boolean = False, Optional loadmoreType As Integer = 0)
        ' Returns at once when g_ApplicationExit is 99, before any state is touched.
        If g_ApplicationExit = 99 Then Exit Sub
        Dim imgSize As Integer = -1
        Dim fname As String, tcnt As String = ""
        Dim lcnt As Integer = 0, sFirstImg As String = "", actorImage As String = ""
        Dim sHTML As New StringBuilder
        Dim sItemHTML As New StringBuilder
        Dim tHTML As New StringBuilder
        Dim startTagPosition As Integer = Nothing, tagName As String = "", pageNumCnt As Integer = 0, totalCnt As Integer = 0
        Dim showPageNav As Boolean = False
        Dim webDisplaySettings As webpageDisplaySettings
        Dim lst As List(Of KeyValuePair(Of String, Object))
        Dim addToList As Boolean = True
        Dim idx As Integer = 0
        Dim sTagName As String = ""
        Dim OLDActorImageWidth As Integer, OLDActorImageHeight As Integer, newActorImageWidth As Integer, newActorImageHeight As Integer
        Dim actorCropX As Integer, actorCropY As Integer, actorCropWidth As Integer, actorCropHeight As Integer, actorCropScaleX As Integer, actorCropScaleY As Integer
        ' Static locals keep their values between calls. The page count is only recomputed on full
        ' builds, so load-more calls clamp and navigate against the count from the last full
        ' build.
        Static g_VideoTagCategoryPage As Integer = 0, g_VideoTagCategory_page_cnt As Integer = 0

        If tagcategoryidx = -1 Then tagcategoryidx = g_VideoTagCategoryidx
        ' A page of 0 or less falls back to the remembered page; on the very first call that is
        ' still 0, so the next line turns it into page 1.
        If page <= 0 Then page = g_VideoTagCategoryPage
        If page = 0 Then page = 1
        g_VideoTagCategoryPage = page
        g_VideoTagCategoryidx = tagcategoryidx

        module2.g_VideoTagCategoryidx = tagcategoryidx
        tagName = getTagCategoryByIdx(tagcategoryidx)
        ' Angle brackets are removed from the category name because it is placed unencoded into
        ' the status text and the page header.
        tagName = tagName.Replace("<", "").Replace(">", "")

        ' The previous page id is kept so that doMaskDisplayForNavigate below can choose the
        ' transition: 0 when coming from page 3, 1 from page 2, otherwise -1.
        iLastVideoPage = iVideoPage
        iVideoPage = 3
        g_VideoObjectContext = 3

        doClearVideoFilters(0)

        'stop any content processing
        Call doCancelContentAsyncProcess()

        'stop background count
        Call doStopVideoPageBackgroundProcess()

        'clear the grid
        Call doClearVideoGridData()

        'reset global settings
        Call doInitGlobalVideoSettings()

        If frmTagImage.Visible Then frmTagImage.Close()
        g_bypassKeyboardShortcuts = False

        'Get display settings info
        If bShowingVideoClips Or bShowingPlaylist Then
            doNavHomeVideos(True)
        End If
        doToggleVideoDisplaySettings()
        webDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_tagcategories)
        imgSize = webDisplaySettings.thumbSize / 100
        ' Falls back to 100 thumbnails per page when no per-page value is stored.
        If IsNothing(webDisplaySettings.isoThumbsPerPage) Then
            webDisplaySettings.isoThumbsPerPage = 100
        End If
        pageNumCnt = webDisplaySettings.isoThumbsPerPage
        bViewingVideoFavorites = False
        bViewingVideoFavoriteFolders = False
        doStopFolderVideoCountBackgroundProcess()
        'see if we are actually loading more
        If Not loadmore Then
            Call doStopVideoTagCountBackgroundProcess()
        End If
        doClearNavigationVideoDataCache(False)

        If frmMediaInfo.Visible = True Then frmMediaInfo.Close()
        WebBrowser1.ContextMenuStrip = PopupMenuTags
        updateStatusStrip(0, False, "")

        addNavVideoTagCategoriesToHistory(tagcategoryidx, page)
        If Not frmSettings.colorsUpdated Then
            Call displayStatus("Loading " & tagName & "...", False, -1, False)
        End If
        idx = 0
        ' The tag list is only rebuilt on a full build; load-more calls page through the list that
        ' is already in g_VideoTagCategory.
        If Not loadmore Then
            'we just load all the tag names to be processed
            lst = getKeyValueListFromCollection(searchCrit(module2.g_VideoTagCategoryidx))
            addToList = True

            g_VideoTagCategory.Clear()
            For Each k As KeyValuePair(Of String, Object) In lst
                idx += 1
                addToList = True

                sTagName = LCase(k.Value)
                'if tag filters then check if it should be added if any
                If idx > 1 AndAlso g_ezfp_videotag_filters.hasFilters Then
                    ' A trailing * or % means a prefix match and a leading one means a suffix
                    ' match, both case-insensitive; anything else is a substring match. For
                    ' example, "act*" keeps "action" but drops "react". "*act*" is checked as the
                    ' prefix "act" because the trailing test comes first and both wildcards are
                    ' stripped.
                    If g_ezfp_videotag_filters.ezfp_filter_tag.EndsWith("*") Or g_ezfp_videotag_filters.ezfp_filter_tag.EndsWith("%") Then
                        If Not sTagName.StartsWith(LCase(g_ezfp_videotag_filters.ezfp_filter_tag.Replace("*", "").Replace("%", ""))) Then
                            addToList = False
                        End If
                    ElseIf g_ezfp_videotag_filters.ezfp_filter_tag.StartsWith("*") Or g_ezfp_videotag_filters.ezfp_filter_tag.StartsWith("%") Then
                        If Not sTagName.EndsWith(LCase(g_ezfp_videotag_filters.ezfp_filter_tag.Replace("*", "").Replace("%", ""))) Then
                            addToList = False
                        End If
                    Else
                        If Not sTagName.Contains(LCase(g_ezfp_videotag_filters.ezfp_filter_tag)) Then
                            addToList = False
                        End If
                    End If
                End If
                If addToList Then
                    ' The tag name is stored as the item and the pair's key as the collection key.
                    g_VideoTagCategory.Add(k.Value, k.Key)
                End If
            Next
        End If
        ' One entry is left out of the count. Items are read starting at index 2 below, so
        ' totalCnt is the number of tags that can be shown.
        totalCnt = g_VideoTagCategory.Count - 1
        showPageNav = totalCnt > 0
        idx = 0
        lcnt = 0
        If Not loadmore Then
            g_VideoTagCategory_page_cnt = 0
            ' Counts full pages plus a final partial page. For example, 250 tags at 100 per page
            ' gives 2 full pages, leaving lcnt at 50, which adds a third page. With 0 tags the
            ' count stays 0.
            For x As Integer = 1 To totalCnt
                lcnt += 1
                If lcnt = pageNumCnt Then
                    g_VideoTagCategory_page_cnt += 1
                    lcnt = 0
                End If
            Next
            If lcnt > 0 Then
                g_VideoTagCategory_page_cnt += 1
            End If
        End If
        ' Clamps the page to the last page. When there are no pages, page becomes 0 and
        ' startTagPosition stays 0, but the item loop is skipped because showPageNav is then
        ' False.
        If page > g_VideoTagCategory_page_cnt Then page = g_VideoTagCategory_page_cnt
        If g_VideoTagCategory_page_cnt <> 0 Then
            If page > 1 Then
                ' startTagPosition is one past the first index to read. For example, page 3 at 100
                ' per page gives 200 + 1 + 2 = 203, so the loop starts at index 202; page 1 starts
                ' at 3, reading index 2.
                startTagPosition = ((page - 1) * pageNumCnt) + 1 + 2
            Else
                startTagPosition = 3
            End If
        End If

        lcnt = 0
        If Not loadmore Then
            'CLOSE MEDIA INFO
            If frmMediaInfo.Visible Then frmMediaInfo.Close()
            doClearAllSelectedVideoTagCategories(True, False)
            'build html
            sHTML.Append(doGenerateHeaderStyleAndScripts("", True, page, False, False, True, "", False, False, "", True, "maincontainer", False, 2, False, 0, False, False, False, False, True, frmSettings.chkVidContScroll.Checked, False, True, False, False, False, False, True, False, True, False))
            ' Seeds the page script: ezfp_prev_page and ezfp_next_page hold 0 when there is no
            ' previous or next page. The loadprev/loadnext click handlers and doShowEZFPLoading
            ' read these values.
            sHTML.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1; moreType='T'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf(page + 1 <= g_VideoTagCategory_page_cnt, page + 1, 0) & "; ")
            sHTML.Append("var ezfp_top_page = true; ")
            sHTML.Append("var ezfp_loadingmore = 0; ")
            sHTML.Append("</script>")
            sHTML.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")
            ' With no tags, the no-media CSS and body are used instead of the normal body class,
            ' and the grid container is never opened.
            If Not showPageNav Then doAddNoMediaFoundCSS(sHTML)
            sHTML.Append("</head>")
            If showPageNav Then
                sHTML.Append("<BODY class=""ezfp-body-main"">")
            Else
                doAddNoMediaFoundBody(sHTML)
            End If
            sHTML.Append(doAddScrollToTopSpan())

            'add display options
            Call doAddDisplayOptionsPanel(sHTML, 9, -1, True, True, False)

            'add header
            Dim _sCategory As String = ""

            _sCategory = tagName

            Call doGenerateVideoHeader(sHTML, 5, False, _sCategory, False, False, False)

            Call doAddDropTargetComponents(sHTML, mediaTypes.movie)

            sHTML.Append("<div class='headerpagediv'>")
            sHTML.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
            sHTML.Append("<td width='25%'>")
            If IEVersion >= 9 Then
                sHTML.Append("<div style='position:relative;'>")
                sHTML.Append("<div class='ezfpleftheader'>")
            End If
            sHTML.Append("<span class='ezfpheadertitle'>")
            Call doSetApplicationTitle(sHTML, _sCategory, False, "", 0)

            sHTML.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
            sHTML.Append(" (")
            If g_ezfp_videotag_filters.hasFilters Then
                ' When a filter is active, the header shows "filtered count of original count",
                ' using the unfiltered total held by the filter object.
                sHTML.Append(Format(totalCnt, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_videotag_filters.originalCount, mediaTypes.videotagcategory))
            Else
                sHTML.Append(doGetMediaCountDisplayString(totalCnt, mediaTypes.videotagcategory))
            End If
            sHTML.Append(getSelectedMediaDisplayCount(g_selectedVideoTagCategories.Count, False))
            Call doUpdateSelectedMediaDisplay(mediaTypes.videotagcategory, True)
            sHTML.Append(")")
            sHTML.Append("</span>")
            sHTML.Append("</span>")

            If IEVersion >= 9 Then
                sHTML.Append("</div>")
                sHTML.Append("</div>")
            End If
            sHTML.Append("</td>")

            sHTML.Append("<td width='50%' class='cell-center'>")

            If showPageNav Then
                doBuildPageNavigation(sHTML, page, g_VideoTagCategory_page_cnt, 0)
                ' The goto link is only offered when there is more than one page; it passes the
                ' current page, the page count, the page kind 3 and the category.
                If g_VideoTagCategory_page_cnt > 1 Then sHTML.Append(" <a style='margin-left:15px;' title='Goto page' href='' onclick='window.external.doGotoVideoPage(" & page & ", " & g_VideoTagCategory_page_cnt & ", 3, " & tagcategoryidx & ")' class='ezfp_pagenav'>goto</a>")
                ' The clear-selection icon is rendered hidden unless some tags are already
                ' selected, so the page script can reveal it later by its id.
                sHTML.Append(" <span style='margin-left:15px; font-weight:bold; display:" & IIf(g_selectedVideoTagCategories.Count > 0, "inline", "none") & ";' id='ezfp-selected-folders' title='clear selected tags' onclick='window.external.doVideoTagCategoryOptions(1)' class='ezfp_pagenav'><span class = 'glyphicon glyphicon-remove'></span></span>")

                sHTML.Append(" <a id='ezfp-showall-videos' style='margin-left:" & IIf(g_selectedVideoTagCategories.Count > 0, "0px", "15px") & ";' href='' onclick='window.external.doShowAllVideosByTag(" & tagcategoryidx & ")' class='ezfp_pagenav' title='" & getSelectedMediaTooltip(mediaTypes.videotagcategory, 0) & "'>show videos</a>")

            End If
            Call doAddMediaFilterButton(sHTML, 4)

            sHTML.Append("</td>")
            sHTML.Append("<td width='25%'>")
            sHTML.Append("</td>")

            sHTML.Append("</tr></table>")
            sHTML.Append("</div>")

            'add tag filter
            Call doAddVideoTagFilterPanel(sHTML)

            If showPageNav Then
                sHTML.Append("<div class='maincontainer' id='maincontainer'>")
                sHTML.Append("<span id='top'></span>")
                ' A top loading area is added when opening past page 1 with continuous scrolling,
                ' so earlier pages can be pulled in above.
                If page > 1 AndAlso g_videoDisplayObject.continueScroll Then
                    doAddLoadingMoreTopDiv(sHTML)
                End If
                sHTML.Append("<div id='container'>")
            Else
                Dim _header As String = ""
                _header = "No tags found"
                Call doAddNoMediaFoundDiv(sHTML, _header)
            End If
        End If

        ' The current tag position is reset on full builds and on prepends, but not on appends,
        ' where the position already set for earlier items stays valid.
        If Not loadmore Or loadmoreType = 2 Then
            currentVideoTagPosition = startTagPosition - 1
        End If
        ClearDebugInfo()
        lcnt = 0
        If showPageNav Then
            ' Renders up to pageNumCnt items; the exit test at the end of the loop stops early on
            ' the last, partial page.
            For lcnt = 1 To pageNumCnt
                sItemHTML.Clear()
                fname = g_VideoTagCategory(startTagPosition - 1)
                sFirstImg = stripCharacters(fname)
                actorImage = ""

                Dim _divid As String = ""
                _divid = sFirstImg & "_td"
                ' Selection is tracked by collection index, so the selected class survives paging
                ' as long as the list is not rebuilt.
                Dim bSelected As Boolean = g_selectedVideoTagCategories.Contains(startTagPosition - 1)
                ' _divid already ends in "_td", so the item element's id ends in "_td_td". The
                ' page script finds items by appending "_td" to a _divid value, and count spans by
                ' appending "_cnt".
                sItemHTML.Append("<div class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & IIf(bSelected, " ezfp-image-item-selected", "") & "' id='" & _divid & "_td' ")
                sItemHTML.Append("data-ln='" & sFirstImg & "' ")
                sItemHTML.Append("data-fid='" & _divid & "' ")
                ' data-position carries the collection index that the contextmenu and click
                ' handlers pass back through window.external.
                sItemHTML.Append("data-position='" & startTagPosition - 1 & "' ")
                sItemHTML.Append("data-tagcategoryidx='" & tagcategoryidx & "' ")
                sItemHTML.Append("data-page='" & page & "' ")
                sItemHTML.Append("> ")
                sItemHTML.Append("<div style='position:relative;'>")
                sItemHTML.Append("<div class='mediaitem-container-r'>")
                'get base image process
                Call hasCustomTagImage(fname, "", "", "", False, -1, actorImage, True, False, False)
                Dim bUserImage As Boolean = False
                ' Fills the original and display sizes, plus the crop rectangle and offsets,
                ' through its ByRef arguments; these drive every size and position written below.
                doCalculateFolderThumbDimensions(actorImage, fname, False, OLDActorImageWidth, OLDActorImageHeight, bUserImage, newActorImageWidth, newActorImageHeight, actorCropX, actorCropY, actorCropWidth, actorCropHeight, actorCropScaleX, actorCropScaleY, 9)
                tHTML.Append("<div class='main-ezfpimagefolder' style='width:" & newActorImageWidth & "px; height:" & newActorImageHeight & "px;'>")
                ' Without a custom image, a local fallback image is used and centred in the box.
                ' For example, a 200x150 box holding a 160x120 image gives top 15px and left 20px.
                If actorImage.Trim.Length = 0 Then
                    actorImage = getLocalTagCastImage(fname)
                    tHTML.Append("<div id='" & sFirstImg & "_imgdiv' style='position:absolute; top:" & CInt((newActorImageHeight - OLDActorImageHeight) / 2) & "px; left:" & CInt((newActorImageWidth - OLDActorImageWidth) / 2) & "px;'>")
                Else
                    ' A custom image is clipped to the crop rectangle and shifted up and left by
                    ' the scale offsets, so only the cropped part shows inside the box.
                    tHTML.Append("<div id='" & sFirstImg & "_imgdiv' style='position:absolute; clip:rect(" & actorCropX & "px " & actorCropY & "px " & actorCropWidth & "px " & actorCropHeight & "px); top:" & -actorCropScaleX & "px; left:" & -actorCropScaleY & "px;'>")
                End If

                tHTML.Append("<IMG id=""" & sFirstImg & "_img"" data-fid=""" & _divid & """ class=""ezfp-imgfolder ezfp-hover-image"" title=""show " & System.Net.WebUtility.HtmlEncode(fname) & """ style=""width:" & OLDActorImageWidth & "px; height:" & OLDActorImageHeight & "px; vertical-align: bottom;"" src=""" & actorImage & """>")

                tHTML.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='f_" & _divid & "_img_overlay'></div>")
                tHTML.Append("</div>")
                'count here
                tcnt = ""
                ' Fetches the tag's video statistics into tcnt, which fills the count span.
                doGetTagStatsForVideos(fname, _divid, tcnt, actorImage, "", False)

                ' The count span starts hidden. updateFolderObjectById in the page script makes it
                ' visible when it writes a count, and the setting only decides whether it takes up
                ' display space.
                tHTML.Append("<span style='display:" & If(frmSettings.chkShowVideoTagCategoryCounts.Checked, "inline", "none") & "; visibility:hidden;' class='ezfpmediacount ezfp-image-count' id='" & _divid & "_cnt'>")
                tHTML.Append(tcnt)
                tHTML.Append("</span>")

                tHTML.Append("<div class='ezfp-btband' id='f" & sFirstImg & "_div_band'>")
                tHTML.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='f" & sFirstImg & "_div'>")
                tHTML.Append("<span title='show tag info' class='glyphicons glyphicons-info-sign cimg ezfp-taginfo ezfp-options-icon-r'></span>")

                tHTML.Append("</span>")
                tHTML.Append("</div>")
                    tHTML.Append("</div>")

                    tHTML.Append("<br>")

                    sItemHTML.Append("<div id='" & _divid & "_div' style='height:" & newActorImageHeight & "px; width:" & newActorImageWidth & "px; position:relative; display:inline-block;'>")

                    sItemHTML.Append(tHTML.ToString)
                    sItemHTML.Append("</div>")
                    sItemHTML.Append("</div>")

                sItemHTML.Append("</div>")
                ' The tag name is HTML-encoded in both the title and the visible text; this is the
                ' editable field wired by doAddEditableFieldEvents.
                sItemHTML.Append("<div id=""" & _divid & "_fldr"" class=""ezfpfoldername ezfp-editable"" style=""width:" & newActorImageWidth + 30 & "px;"" title=""" & System.Net.WebUtility.HtmlEncode(fname) & """ data-position=""" & startTagPosition - 1 & """>")
                sItemHTML.Append(System.Net.WebUtility.HtmlEncode(fname))


                sItemHTML.Append("</div>")
                sItemHTML.Append("</div>")

                sHTML.Append(sItemHTML.ToString)
                ' tHTML is not cleared at the top of the loop, so clearing it here keeps one
                ' item's markup out of the next.
                tHTML.Clear()
                startTagPosition += 1
                ' Stops after the last entry. For example, with 251 entries, reading index 251
                ' leaves startTagPosition at 253, which exceeds 252.
                If startTagPosition > g_VideoTagCategory.Count + 1 Then Exit For
            Next
        End If
        If showPageNav Then
            sHTML.Append("</div>") 'container
            ' The bottom loading area is only added on a full build that is not on the last page;
            ' load-more calls update it through doUpdateLoadingNextDiv instead.
            If Not loadmore And Not page = g_VideoTagCategory_page_cnt And g_VideoTagCategory_page_cnt > 0 Then
                Call doAddLoadingMoreDiv(sHTML)
            End If
        End If
        If Not loadmore Then
            ' The empty page still gets menu, filter and header handlers so the user can change
            ' filters or navigate away.
            If Not showPageNav Then
                sHTML.Append("<script type='text/javascript'>")
                sHTML.Append("jQuery(document).ready(function($){ ")
                sHTML.Append(" $('body').disableSelection();")
                Call doAddVideoPageMenuClickEventHandlers(sHTML, True)

                Call doAddMediaFilterListeners(sHTML, 4, True)

                Call doAddHeaderMenuEvents(sHTML, True)
                sHTML.Append("});")
                sHTML.Append("</script>")
            Else
                sHTML.Append("</div>") 'div main
                sHTML.Append("<script type='text/javascript'>")

                If frmSettings.chkSmoothScrolling.Checked Then
                    sHTML.Append("        function resizeMe(){ ")
                    sHTML.Append("         $('#maincontainer').getNiceScroll().resize();")
                    sHTML.Append("        } ")
                End If
                Call doAddResizeEvent(sHTML, True, True, True)
                Call doAddEZFPLoadingIcon(sHTML, False)
                ' doesTagIDExist and updateFolderObjectById let the form push counts into the grid
                ' by _divid, and items that are not on the page are ignored.
                sHTML.Append("function doesTagIDExist(id) { ")
                sHTML.Append(" return $('#' + id + '_td').length;")
                sHTML.Append("} ")
                sHTML.Append("function updateFolderObjectById(id, fcount) { ")
                sHTML.Append(" if(doesTagIDExist(id) > 0){")
                sHTML.Append("      $('#' + id + '_cnt').css('visibility','visible');")
                sHTML.Append("      $('#' + id + '_cnt').html(fcount);")
                sHTML.Append(" }")
                sHTML.Append("} ")
                sHTML.Append("function doLayoutComplete(){ ")
                If frmSettings.chkSmoothScrolling.Checked Then
                    sHTML.Append("  $('#maincontainer').getNiceScroll().resize();")
                End If
                sHTML.Append("}")
                ' Isotope lays out the .item divs; doLayoutComplete resizes the smooth-scroll bar
                ' after each layout.
                sHTML.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")
                sHTML.Append("$(document).ready(function() { ")
                sHTML.Append("doShowEZFPLoadingIcon();")
                sHTML.Append(" $('body').disableSelection();")
                If frmSettings.chkSmoothScrolling.Checked Then
                    Call addNiceScrollParams(sHTML, "#maincontainer", True, False, False, -1, 10000, -1, "")
                End If
                ' On hover, the info band is shown and the count background is removed; when
                ' counts are turned off, the count is shown only while hovering.
                sHTML.Append("$('body').on('mouseleave', 'div.hvitem', function(){ ")
                sHTML.Append("  var ln = $(this).attr('data-ln');")
                sHTML.Append("  var fid = $(this).attr('data-fid');")
                sHTML.Append("  $('#f' + ln + '_div_band').css('display','none'); ")
                sHTML.Append("  $('#' + fid + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
                If Not frmSettings.chkShowVideoTagCategoryCounts.Checked Then
                    sHTML.Append("  $('#' + fid + '_cnt').css('display', 'none');  ")
                End If
                sHTML.Append("}).on('mouseenter', 'div.hvitem', function(){ ")
                sHTML.Append("  var ln = $(this).attr('data-ln');")
                sHTML.Append("  var fid = $(this).attr('data-fid');")
                sHTML.Append("  $('#f' + ln + '_div_band').css('display','inline'); ")
                sHTML.Append("  $('#' + fid + '_cnt').css('background', 'none');  ")
                If Not frmSettings.chkShowVideoTagCategoryCounts.Checked Then
                    sHTML.Append("  $('#' + fid + '_cnt').css('display', 'inline');  ")
                End If
                ' Right-click selects the tag and records its position before the context menu
                ' (PopupMenuTags) opens.
                sHTML.Append("}).on('contextmenu', 'div.hvitem', function(){ ")
                sHTML.Append("  var pos = $(this).attr('data-position');")
                sHTML.Append("  var tagcategoryidx = $(this).attr('data-tagcategoryidx');")
                sHTML.Append("  window.external.doSelectVideoTagCategory(tagcategoryidx, pos, true, false); ")
                sHTML.Append("  window.external.setCurrentVideoTagPosition(pos); ")
                sHTML.Append("  }).on('click', '.ezfp-taginfo', function(){ ")
                ' .last() takes the outermost div.hvitem ancestor, which is the item div carrying
                ' data-position and data-tagcategoryidx.
                sHTML.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                sHTML.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                sHTML.Append("      window.external.doVideoTagCategoryOptions(7, tagcategoryidx, pos); ")
                sHTML.Append("}).on('click', 'img.ezfp-imgfolder', function(e){ ")
                sHTML.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                sHTML.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                ' Ctrl- or Shift-click on the image toggles selection; a plain click runs tag
                ' option 4.
                sHTML.Append("  if (e.ctrlKey || e.shiftKey){ ")
                sHTML.Append("      window.external.doSelectVideoTagCategory(tagcategoryidx, pos, false, false); ")
                sHTML.Append("  } else { ")
                sHTML.Append("      window.external.doVideoTagCategoryOptions(4, tagcategoryidx, pos); ")
                sHTML.Append("  } ")
                sHTML.Append("}).on('click', 'div.ezfpfoldername', function(){ ")
                sHTML.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                sHTML.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                sHTML.Append("  window.external.doSelectVideoTagCategory(tagcategoryidx, pos, false, false); ")
                ' The load areas request the next or previous page from the page variables seeded
                ' at the top of the document.
                sHTML.Append("}).on('click', 'div.ezfp-loadnext', function(){ ")
                sHTML.Append("    doShowEZFPLoading(1, ezfp_next_page); ")
                sHTML.Append("}).on('click', 'div.ezfp-loadprev', function(){ ")
                sHTML.Append("    doShowEZFPLoading(2, ezfp_prev_page); ")
                sHTML.Append("}); ")

                Call doAddSelectable(sHTML, mediaTypes.videotagcategory, True)
                Call doAddEditableFieldEvents(sHTML, 0, True)
                Call doAddVideoPageMenuClickEventHandlers(sHTML, True)
                ' Page-number links navigate the whole page through window.external, using each
                ' link's data-page attribute.
                Call doAddPageNavClickEventHandlers(sHTML, "window.external.doNavigateVideoTagPage(" & tagcategoryidx & ", $(this).attr('data-page'))", True)
                Call doAddPageNavDynClickEventHandlers(sHTML, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                Call doAddPageNavDynClickEventHandlers(sHTML, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)
                Call doAddHeaderMenuEvents(sHTML, True)
                Call doAddPageNavEvents(sHTML, True)
                Call doAddMediaFilterListeners(sHTML, 4, True)
                sHTML.Append("});")
                sHTML.Append("</script>")
            End If
        End If
        If Not loadmore Then
            sHTML.Append("</BODY></HTML>")
            ' Masks the visible browser for the transition, using the direction chosen from the
            ' previous page, then hides WebBrowser3 so WebBrowser1 receives the new page.
            doMaskDisplayForNavigate(If(WebBrowser3.Visible, WebBrowser3, WebBrowser1), pnlVideoWeb, Me, swipeVideoWeb, If(iLastVideoPage = 3, 0, If(iLastVideoPage = 2, 1, -1)))
            WebBrowser3.Visible = False

            ' The document is written to a temp file and the browser navigates to that file.
            ' Relative paths such as ../plugins and ../graphics resolve against the file's
            ' location.
            QuickWriteFile(LocalAppDataTempFolder & "\videolibrary.htm", sHTML.ToString, False, False)
            elapsedTimerInit()
            bWebWait = True
            wNav(LocalAppDataTempFolder & "\videolibrary.htm")
            ' Pumps messages until bWebWait is cleared or elapsedTime exceeds 4, so a page that
            ' never signals still returns control.
            While bWebWait
                If elapsedTime() > 4 Then Exit While
                Call DoEvents(False)
            End While

            'to show the scene panel properly'
            Call doToggleShowingScenesPanel(True)
            Me.Refresh()
            If showPageNav Then
                ' Only a page with items has a tag to highlight.
                doHighlightLastSelectedVideoTag()
            End If
        Else
            Dim ssHTML As String = sHTML.ToString
            ' The markup is escaped before being placed inside a single-quoted JavaScript string
            ' literal for execJSScript.
            ssHTML = EscapeHTML(ssHTML)
            execJSScript(WebBrowser1, "moreType='T';", False)
            Select Case loadmoreType
                Case 1
                    ' The next-page variable and the next button's data-page move forward, so the
                    ' following scroll requests the page after this one; both are 0 or unchanged
                    ' on the last page.
                    execJSScript(WebBrowser1, "ezfp_next_page=" & IIf(page + 1 <= g_VideoTagCategory_page_cnt, page + 1, 0) & ";", False)
                    If page + 1 <= g_VideoTagCategory_page_cnt Then
                        'now update it
                        execJSScript(WebBrowser1, "$('#ezfppagenavnext').attr('data-page', '" & page + 1 & "');", False)
                    End If
                    ' Appended items are handed to isotope with 'appended' so that only they are
                    ' laid out.
                    execJSScript(WebBrowser1, "var $newItems = $('" & ssHTML & "'); $('#container').append($newItems).isotope( 'appended', $newItems);", False)
                Case 2
                    execJSScript(WebBrowser1, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)
                    If page - 1 > 0 Then
                        'now update it
                        execJSScript(WebBrowser1, "$('#ezfppagenavprev').attr('data-page', '" & page - 1 & "');", False)
                    End If
                    ' Prepended items require reloadItems and an original-order sort; without
                    ' these, isotope would keep its old order and place the new items after the
                    ' existing ones.
                    execJSScript(WebBrowser1, "var $newItems = $('" & ssHTML & "'); " &
                              "$('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)
            End Select
            ' Clears the active marker from every page link, then marks the link for the page just
            ' loaded.
            execJSScript(WebBrowser1, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
            execJSScript(WebBrowser1, "$('#pagenav" & page & "').addClass('ezfp_pagenavactive');", False)

            DoEvents(False)
            sHTML.Clear()
            Select Case loadmoreType
                Case 1
                    ' Refreshes the bottom loading area, and shows the spinner again only when
                    ' more pages follow.
                    doUpdateLoadingNextDiv(WebBrowser1, page, g_VideoTagCategory_page_cnt)
                    If page < g_VideoTagCategory_page_cnt Then
                        execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
                    End If
                Case 2
                    doUpdateLoadingPrevDiv(WebBrowser1, page, g_VideoTagCategory_page_cnt)
                    If page > 1 Then
                        execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
                    End If
            End Select
            ' Resets the flag that the page script declared as 0, so another load can be
            ' triggered.
            execJSScript(WebBrowser1, "ezfp_loadingmore = 0;", False)
            If frmSettings.chkSmoothScrolling.Checked Then
                execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().resize();", False)
            End If
            Select Case loadmoreType
                Case 1
                    'do nothing
                Case 2
                    ' sFirstImg still holds the last item built in the loop, so for a prepend this
                    ' scrolls to the bottom of the new block, next to the content that was already
                    ' showing. The id gets "_td" twice to match the item div's id.
                    If sFirstImg.Trim.Length > 0 Then
                        sFirstImg = sFirstImg & "_td"
                        execJSScript(WebBrowser1, "var pElement = document.getElementById(""" & sFirstImg & "_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#" & sFirstImg & "_td', 100);}  }", False)
                    End If
            End Select
            ' Removes the next and previous page buttons that no longer apply once the first or
            ' last page is on screen.
            doRemoveNextPrevPageButtons(page, g_VideoTagCategory_page_cnt, WebBrowser1)
        End If

        ' Restarts the background tag counting that was stopped at the start of a full build; it
        ' fills the count spans through updateFolderObjectById.
        If showPageNav Then doStartVideoTagCountBackgroundProcess()
        sHTML = Nothing
        Me.Refresh()
        Call displayStatus("", False, -1, False)
    End Sub

#End Region

End Class
