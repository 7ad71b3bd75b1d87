' Builds the image library's tag-category browsing page as HTML and shows it in WebBrowser2, or
' adds one more page of tiles to a page that is already loaded. The method first resets shared
' image state: page context, filters, background workers and open dialogs. It then gathers the tag
' category list into g_ImageTagCategory, applying the tag filter, and works out the page count.
' Next it emits one tile per tag for the requested page. A full build writes the HTML to a temp
' file, navigates to it and waits briefly for it to load. A load-more call instead pushes escaped
' markup and scripts into the live page through execJSScript. Tag counts are filled in afterwards
' by the background tag count process, which this method starts last.
Imports ExpTreeLib
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports SharpCompress
Imports System.Runtime.InteropServices
Imports MyMediaViewer.modMain
Imports MyMediaViewer.ImageTypeRes
Imports MetadataExtractor

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


#Region "Web Page Build Commands"

    ''' <summary>
    ''' tagcategoryidx of -1 and page of 0 or less mean "reuse the last values". loadmore adds a
    ''' page to the current document instead of rebuilding it. loadmoreType 1 appends the next page
    ''' and 2 prepends the previous page.
    ''' </summary>
    Public Sub doGenerateImageTagCategoryPage(ByVal tagcategoryidx As Integer, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)
        ' Does nothing while the application is exiting, which is signalled by the value 99.
        If g_ApplicationExit = 99 Then Exit Sub

        Dim iCurrentBrowserImageCount As Integer = 0
        Dim sFilesPerPage As String = ""
        Dim sTitle As String = ""
        Dim tFiles As New System.Text.StringBuilder
        Dim alinks As New System.Text.StringBuilder
        Dim imgLinkA As New System.Text.StringBuilder
        Dim tCastImage As String = ""
        Dim sMainCaption As String = ""
        Dim iimages_per_page As Integer
        Dim isImagesPerPage As Integer
        Dim iImageCntr As Integer = 0

        Dim ispositionImage As Integer
        Dim itagcategory_idx As Integer = 0
        Dim stagcategory As String = ""
        Dim bhasFiles As Boolean = False
        Dim thumbzoom As Double
        Dim imageWebSettings As webpageDisplaySettings
        Dim iCntr As Integer = 0
        Dim tagcategories As List(Of KeyValuePair(Of String, Object))
        Dim filterResult As Boolean = False
        Dim sKVvalue As String

        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim isFileWidth As Integer
        Dim isFileHeight As Integer
        Dim rct As Integer
        Dim rcw As Integer
        Dim rcbh As Integer
        Dim rcl As Integer
        Dim actDivHeight As Integer
        Dim actDivTop As Integer
        ' Statics keep their values between calls: lk is the last page, ll the last tag category
        ' index, and lm the page count. Load-more calls rely on lm, because they skip the block
        ' that recomputes it.
        Static lk As Integer = 0, ll As Integer = 0, lm As Integer = 0

        ' Lets callers such as refresh or navigation pass -1 and get the previously shown category
        ' back.
        If tagcategoryidx = -1 Then
            tagcategoryidx = ll
        End If
        If page <= 0 Then
            page = lk
        End If
        ' If no page was ever stored, lk is still 0, so page falls back to 1.
        If page = 0 Then page = 1

        ' Stored before clamping, so a later call with page 0 reuses the requested page, not the
        ' clamped one.
        lk = page
        ll = tagcategoryidx
        g_ImageTagCategoryidx = tagcategoryidx
        sTitle = getTagCategoryByIdx(tagcategoryidx)
        sTitle = sTitle.Replace("<", "").Replace(">", "")

        ' Records the previous page context, which doMaskDisplayForNavigate reads below, before
        ' switching the context to 3 for this page.
        iLastImagePage = iImagePage
        iImagePage = 3
        g_ImageObjectContext = 3

        ' Earlier image filters and pending async or background work are cleared first, so stale
        ' results cannot write into the page being built.
        doClearImageFilters(0, True)

        Call doCancelContentAsyncProcess()

        doStopImageBackgroundProcess()

        If frmTagImage.Visible = True Then
            frmTagImage.Close()
        End If

        g_bypassKeyboardShortcuts = False
        doToggleImageDisplaySettings(CType(0, pageDisplaySettingsKey))
        imageWebSettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_tagcategories)
        doInitGlobalImageSettings(imageWebSettings)
        ' The thumb size setting is a percentage, so 150 gives a zoom of 1.5.
        thumbzoom = imageWebSettings.thumbSize / 100
        ' When the thumbs-per-page setting is Nothing, 100 tiles per page are used.
        If IsNothing(imageWebSettings.isoThumbsPerPage) Then
            imageWebSettings.isoThumbsPerPage = 100
        End If
        iimages_per_page = imageWebSettings.isoThumbsPerPage
        bViewingImageFavorites = False
        bViewingImageFavoriteFolders = False
        doStopCategoryImageCountBackgroundProcess()
        doStopFolderImageCountBackgroundProcess()
        ' On load-more the tag count worker keeps running, so counts for tiles already on the page
        ' still arrive.
        If Not loadmore Then
            doStopImageTagCountBackgroundProcess()
        End If

        Call doClearNavigationImageDataCache(False)

        If frmMediaInfo.Visible Then frmMediaInfo.Close()

        WebBrowser2.ContextMenuStrip = PopupMenuTags

        Call updateStatusStrip(1, False, "")

        Call addNavImageTagCategoriesToHistory(tagcategoryidx, page)

        If frmSettings.colorsUpdated = False Then
            Call displayStatus("Loading " & sTitle & "...", False, -1, False)
        End If

        iCurrentBrowserImageCount = 0

        ' The category list is only rebuilt on a full build. A load-more call pages through the
        ' g_ImageTagCategory built by the earlier full call.
        If Not loadmore Then
            tagcategories = getKeyValueListFromCollection(searchCrit(g_ImageTagCategoryidx))
            filterResult = True
            g_ImageTagCategory.Clear()

            ' iCurrentBrowserImageCount is reused here as a running item number. Item 1 is added
            ' without any filter test.
            For Each tagcategory In tagcategories
                iCurrentBrowserImageCount += 1
                filterResult = True
                sKVvalue = LCase(tagcategory.Value)

                ' The tag filter is matched case-insensitively against the lower-cased value, and
                ' only from the second item on.
                If iCurrentBrowserImageCount > 1 AndAlso g_ezfp_imagetag_filters.hasFilters Then
                    ' A trailing * or % means prefix match after every wildcard is removed: "sun*"
                    ' keeps "Sunset". It is tested first, so "*sun*" is also a prefix match on
                    ' "sun".
                    If g_ezfp_imagetag_filters.ezfp_filter_tag.EndsWith("*") Or g_ezfp_imagetag_filters.ezfp_filter_tag.EndsWith("%") Then
                        If Not sKVvalue.StartsWith(LCase(g_ezfp_imagetag_filters.ezfp_filter_tag.Replace("*", "").Replace("%", ""))) Then
                            filterResult = False
                        End If
                    ElseIf g_ezfp_imagetag_filters.ezfp_filter_tag.StartsWith("*") Or g_ezfp_imagetag_filters.ezfp_filter_tag.StartsWith("%") Then
                        If Not sKVvalue.EndsWith(LCase(g_ezfp_imagetag_filters.ezfp_filter_tag.Replace("*", "").Replace("%", ""))) Then
                            filterResult = False
                        End If
                    Else
                        If Not sKVvalue.Contains(LCase(g_ezfp_imagetag_filters.ezfp_filter_tag)) Then
                            filterResult = False
                        End If
                    End If
                End If

                ' Each value is added with its key, so two entries with the same key would make
                ' Add fail.
                If filterResult Then
                    g_ImageTagCategory.Add(tagcategory.Value, tagcategory.Key)
                End If
            Next

        End If

        ' The count excludes the first entry. Displayed positions run from 2 to Count, so this is
        ' the number of tags shown and counted in the header.
        ispositionImage = g_ImageTagCategory.Count - 1

        ' With only the first entry present, the page shows the "No tags found" layout.
        bhasFiles = (ispositionImage > 0)
        iCurrentBrowserImageCount = 0
        iImageCntr = 0

        ' Page count is the ceiling of tags over tiles per page. For 250 tags at 100 per page, the
        ' loop closes 2 full pages and the 50 left over add a third, so lm is 3.
        If Not loadmore Then
            lm = 0
            For iCntr = 1 To ispositionImage
                iImageCntr += 1
                If iImageCntr = iimages_per_page Then
                    lm = lm + 1
                    iImageCntr = 0
                End If
            Next

            If iImageCntr > 0 Then
                lm = lm + 1
            End If
        End If

        ' Clamps a page past the end to the last page. With no tags lm is 0, so page becomes 0 and
        ' no start index is set.
        If page > lm Then page = lm

        If lm <> 0 Then
            If page > 1 Then
                ' Start index for a page. Page 1 starts at 3, and page 3 at 100 per page starts at
                ' 2*100+1+2 = 203. The item read is index minus 1, so page 1 begins at position 2
                ' and skips the first entry.
                itagcategory_idx = ((page - 1) * iimages_per_page) + 1 + 2
            Else
                itagcategory_idx = 3
            End If
        End If

        iImageCntr = 0

        If Not loadmore Then

            If frmMediaInfo.Visible Then frmMediaInfo.Close()

            Call doClearAllSelectedImageTagCategories(True, False)

            tFiles.Append(doGenerateHeaderStyleAndScripts("", True, page, False, False, True, "", False, False, "", True, "maincontainer", False, 2, False, 1, False, False, False, False, True, frmSettings.chkPicContScroll.Checked, False, True, False, False, False, False, True, False, True, False))

            ' Seeds the page script with the neighbour pages. Zero means there is no neighbour in
            ' that direction. For page 1 of 3 this gives prev 0 and next 2.
            tFiles.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1; moreType='T'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf(page + 1 <= lm, page + 1, 0) & "; ")
            tFiles.Append("var ezfp_top_page = true; ")
            tFiles.Append("var ezfp_loadingmore = 0; ")
            tFiles.Append("</script>")

            tFiles.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")

            If Not bhasFiles Then
                doAddNoMediaFoundCSS(tFiles)
            End If

            tFiles.Append("</head>")

            If bhasFiles Then
                tFiles.Append("<BODY class=""ezfp-body-main"">")
            Else
                doAddNoMediaFoundBody(tFiles)
            End If

            tFiles.Append(doAddScrollToTopSpan)

            doAddDisplayOptionsPanel(tFiles, 10, -1, True, True, False)

            Dim sHeaderTitle As String = ""
            sHeaderTitle = sTitle

            doGenerateImageHeader(tFiles, False, "", "", "", "", False, False, False, 4, False)
            doAddDropTargetComponents(tFiles, mediaTypes.picture)

            tFiles.Append("<div class='headerpagediv'>")
            tFiles.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
            tFiles.Append("<td width='25%'>")

            ' IE 9 and later get extra wrapper divs around the header title.
            If IEVersion >= 9 Then
                tFiles.Append("<div style='position:relative;'>")
                tFiles.Append("<div class='ezfpleftheader'>")
            End If
            tFiles.Append("<span class='ezfpheadertitle'>")
            Call doSetApplicationTitle(tFiles, sHeaderTitle, False, "", 0)

            tFiles.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
            tFiles.Append(" (")
            ' With a filter active, the header shows the filtered count against the unfiltered
            ' total, for example "40 of 1,200" followed by the media-type text.
            If g_ezfp_imagetag_filters.hasFilters Then
                tFiles.Append(Format(ispositionImage, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_imagetag_filters.originalCount, mediaTypes.imagetagcategory))
            Else
                tFiles.Append(doGetMediaCountDisplayString(ispositionImage, mediaTypes.imagetagcategory))
            End If
            tFiles.Append(getSelectedMediaDisplayCount(g_selectedImageTagCategories.Count, False))
            Call doUpdateSelectedMediaDisplay(mediaTypes.imagetagcategory, True)
            tFiles.Append(")")
            tFiles.Append("</span>")
            tFiles.Append("</span>")

            If IEVersion >= 9 Then
                tFiles.Append("</div>")
                tFiles.Append("</div>")
            End If

            tFiles.Append("</td>")
            tFiles.Append("<td width='50%' class='cell-center'>")

            ' Page navigation and the selection and show-all links only appear when there are
            ' tags.
            If bhasFiles Then
                doBuildPageNavigation(tFiles, page, lm, 0)
                ' The goto link only makes sense when there is more than one page. It passes the
                ' current page, the page count, context 3 and the category to the host.
                If lm > 1 Then
                    tFiles.Append(" <a style='margin-left:15px;' title='Goto page' href='' onclick='window.external.doGotoImagePage(" & page & ", " & lm & ", 3, " & tagcategoryidx & ")' class='ezfp_pagenav'>goto</a>")
                End If
                ' The clear-selection icon is only visible while some tags are selected. The
                ' show-all link beside it drops its left margin at the same time, so the spacing
                ' stays the same.
                tFiles.Append(" <span style='margin-left:15px; font-weight:bold; display:" & IIf(g_selectedImageTagCategories.Count > 0, "inline", "none") & ";' id='ezfp-selected-folders' title='clear selected tags' onclick='window.external.doImageTagCategoryOptions(1)' class='ezfp_pagenav'><span class = 'glyphicon glyphicon-remove'></span></span>")
                tFiles.Append(" <a id='ezfp-showall-images' style='margin-left:" & IIf(g_selectedImageTagCategories.Count > 0, "0px", "15px") & ";' href='' onclick='window.external.doShowAllImagesByTag(" & tagcategoryidx & ")' class='ezfp_pagenav' title='" & getSelectedMediaTooltip(mediaTypes.imagetagcategory, 0) & "'>show images</a>")
            End If

            doAddMediaFilterButton(tFiles, 5)

            tFiles.Append("</td>")
            tFiles.Append("<td width='25%'>")

            tFiles.Append("</td>")
            tFiles.Append("</tr></table>")

            tFiles.Append("</div>")

            doAddImageTagFilterPanel(tFiles)

            If bhasFiles Then
                tFiles.Append("<div class='maincontainer' id='maincontainer'>")
                tFiles.Append("<span id='top'></span>")
                ' A "load previous" area is placed above the grid only when continuous scrolling
                ' is on and earlier pages exist.
                If page > 1 AndAlso g_imageDisplayObject.continueScroll Then
                    doAddLoadingMoreTopDiv(tFiles)
                End If

                tFiles.Append("<div id='container'>")
            Else
                sMainCaption = "No tags found"
                doAddNoMediaFoundDiv(tFiles, sMainCaption)
            End If

        End If

        ' Sets the keyboard and navigation position to just before the first tile. Prepending a
        ' previous page also moves it there.
        If Not loadmore Or loadmoreType = 2 Then
            currentImageTagPosition = itagcategory_idx - 1
        End If

        iImageCntr = 0

        If bhasFiles Then
            isImagesPerPage = iimages_per_page
            iImageCntr = 1
            ' Emits up to iimages_per_page tiles starting at itagcategory_idx. The exit check
            ' below stops early on the last, partial page.
            While iImageCntr <= isImagesPerPage

                alinks.Clear()

                ' Tag name at the current position. The position is stored as data-position on the
                ' tile so page script callbacks can pass it back.
                stagcategory = g_ImageTagCategory(itagcategory_idx - 1)

                sFilesPerPage = stripCharacters(stagcategory)
                tCastImage = ""
                Dim stagcategorytdid As String = sFilesPerPage & "_td"

                ' Tiles whose position is in the selected set are drawn with the selected style,
                ' so selection survives paging.
                Dim bSelectedFolder As Boolean = g_selectedImageTagCategories.Contains(itagcategory_idx - 1)

                alinks.Append("<div class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & IIf(bSelectedFolder, " ezfp-image-item-selected", "") & "' id='" & stagcategorytdid & "_td' ")
                alinks.Append("data-ln='" & sFilesPerPage & "' ")
                alinks.Append("data-fid='" & stagcategorytdid & "' ")
                alinks.Append("data-position='" & itagcategory_idx - 1 & "' ")
                alinks.Append("data-tagcategoryidx='" & tagcategoryidx & "' ")
                alinks.Append("data-page='" & page & "' ")
                alinks.Append("> ")

                alinks.Append("<div style='position:relative;'>")

                alinks.Append("<div class='mediaitem-container-r'>")

                ' tCastImage is filled by hasCustomTagImage when the tag has its own image.
                ' Otherwise it is left empty and handled below.
                Call hasCustomTagImage(stagcategory, "", "", "", False, -1, tCastImage, True, False, False)

                Dim bHasSubFolders As Boolean = False

                ' Computes the tile box (isFileWidth, isFileHeight), the image size, the clip
                ' rectangle and offsets for the custom image, all from tCastImage and the tag.
                Call doCalculateFolderThumbDimensions(tCastImage, stagcategory, False, iWidth, iHeight, bHasSubFolders, isFileWidth, isFileHeight, rct, rcw, rcbh, rcl, actDivHeight, actDivTop, 10)

                imgLinkA.Append("<div class='main-ezfpimagefolder' style='width:" & isFileWidth & "px; height:" & isFileHeight & "px;'>")

                ' Without a custom image the fallback image is centred in the box. With a
                ' 200px-high box and a 150px-high image, the top is (200-150)/2 = 25px.
                If tCastImage.Trim.Length = 0 Then
                    tCastImage = getLocalTagCastImage(stagcategory)
                    imgLinkA.Append("<div id='" & sFilesPerPage & "_imgdiv' style='position:absolute; top:" & CInt((isFileHeight - iHeight) / 2) & "px; left:" & CInt((isFileWidth - iWidth) / 2) & "px;'>")
                Else
                    ' A custom image is placed with the computed clip rectangle and shifted by
                    ' negative offsets, so only the clipped region shows in the box.
                    imgLinkA.Append("<div id='" & sFilesPerPage & "_imgdiv' style='position:absolute; clip:rect(" & rct & "px " & rcw & "px " & rcbh & "px " & rcl & "px); top:" & -actDivHeight & "px; left:" & -actDivTop & "px;'>")
                End If

                imgLinkA.Append("<IMG id=""" & sFilesPerPage & "_img"" data-fid=""" & stagcategorytdid & """ class=""ezfp-imgfolder ezfp-hover-image"" title=""show " & System.Net.WebUtility.HtmlEncode(stagcategory) & """ style=""width:" & iWidth & "px; height:" & iHeight & "px; vertical-align: bottom;"" src=""" & tCastImage & """>")

                imgLinkA.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='f_" & stagcategorytdid & "_img_overlay'></div>")
                imgLinkA.Append("</div>")

                Dim iFCount As String = ""
                Dim sSize As String = ""

                ' iFCount receives the count markup for the tile. The count span is created hidden
                ' and made visible by updateFolderObjectById when the background count arrives.
                Call doGetTagStatsForImages(stagcategory, stagcategorytdid, iFCount, tCastImage, sSize, False)

                imgLinkA.Append("<span style='display:" & If(frmSettings.chkShowImageTagCategoryCounts.Checked, "inline", "none") & "; visibility:hidden;' class='ezfpmediacount ezfp-image-count' id='" & stagcategorytdid & "_cnt'>")

                imgLinkA.Append(iFCount)
                imgLinkA.Append("</span>")

                imgLinkA.Append("<div class='ezfp-btband' id='f" & sFilesPerPage & "_div_band'>")

                imgLinkA.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='f" & sFilesPerPage & "_div'>")
                imgLinkA.Append("<span title='show tag info' class='glyphicons glyphicons-info-sign cimg ezfp-taginfo ezfp-options-icon-r'></span>")
                imgLinkA.Append("</span>")
                imgLinkA.Append("</div>")

                imgLinkA.Append("</div>")
                imgLinkA.Append("<br>")

                alinks.Append("<div id='" & stagcategorytdid & "_div' style='height:" & isFileHeight & "px; width:" & isFileWidth & "px; position:relative; display:inline-block;'>")
                alinks.Append(imgLinkA.ToString)
                alinks.Append("</div>")
                alinks.Append("</div>") 'mediaitem_container
                alinks.Append("</div>")

                ' The name caption is 30px wider than the image box. Its title and text are
                ' HTML-encoded, because tag names may contain markup characters.
                alinks.Append("<div id=""" & stagcategorytdid & "_fldr"" class=""ezfpfoldername ezfp-editable"" style=""width:" & isFileWidth + 30 & "px;"" title=""" & System.Net.WebUtility.HtmlEncode(stagcategory) & """ data-position=""" & itagcategory_idx - 1 & """>")
                alinks.Append(System.Net.WebUtility.HtmlEncode(stagcategory))
                alinks.Append("</div>")
                alinks.Append("</div>")

                tFiles.Append(alinks.ToString)

                ' imgLinkA is reused across tiles, so it must be cleared here. alinks is cleared
                ' at the top of the loop instead.
                imgLinkA.Clear()

                itagcategory_idx = itagcategory_idx + 1
                ' Stops after the last item, at position Count. The index is one ahead of the
                ' position, so the limit is Count + 1.
                If itagcategory_idx > g_ImageTagCategory.Count() + 1 Then
                    Exit While
                End If

                iImageCntr += 1
            End While
        End If

        If bhasFiles Then
            tFiles.Append("</div>") ' container div
            ' The "load next" area is added only on a full build that is not already on the last
            ' page.
            If Not loadmore And Not page = lm And lm > 0 Then
                doAddLoadingMoreDiv(tFiles)
            End If

        End If

        ' Page scripts are emitted only on a full build. Load-more content lands in a page that
        ' already has these handlers bound through delegated events.
        If Not loadmore Then
            If Not bhasFiles Then
                tFiles.Append("<script type='text/javascript'>")
                tFiles.Append("jQuery(document).ready(function($){ ")

                tFiles.Append(" $('body').disableSelection();")

                doAddImagePageMenuClickEventHandlers(tFiles, True)
                doAddMediaFilterListeners(tFiles, 5, True)
                doAddHeaderMenuEvents(tFiles, True)

                tFiles.Append("});")
                tFiles.Append("</script>")

            Else
                tFiles.Append("</div>")
                tFiles.Append("<script type='text/javascript'>")

                If frmSettings.chkSmoothScrolling.Checked Then
                    tFiles.Append("        function resizeMe(){ ")
                    tFiles.Append("         $('#maincontainer').getNiceScroll().resize();")
                    tFiles.Append("        } ")
                End If

                Call doAddResizeEvent(tFiles, True, True, True)
                doAddEZFPLoadingIcon(tFiles, False)

                ' The page-side helpers below let the host update a tile's count by its id. A tile
                ' that is no longer on the page is ignored.
                tFiles.Append("function doesTagIDExist(id) { ")
                tFiles.Append(" return $('#' + id + '_td').length;")
                tFiles.Append("} ")

                tFiles.Append("function updateFolderObjectById(id, fcount) { ")
                tFiles.Append(" if(doesTagIDExist(id) > 0){")
                tFiles.Append("      $('#' + id + '_cnt').css('visibility','visible');")
                tFiles.Append("      $('#' + id + '_cnt').html(fcount);")
                tFiles.Append(" }")
                tFiles.Append("} ")

                tFiles.Append("function doLayoutComplete(){ ")
                If frmSettings.chkSmoothScrolling.Checked Then
                    tFiles.Append("  $('#maincontainer').getNiceScroll().resize();")
                End If
                tFiles.Append("}")

                ' The isotope grid lays out the .item tiles. After each layout it resizes the
                ' smooth scroller, when that is enabled.
                tFiles.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")
                tFiles.Append("$(document).ready(function() { ")

                tFiles.Append("doShowEZFPLoadingIcon();")
                tFiles.Append(" $('body').disableSelection();")

                If frmSettings.chkSmoothScrolling.Checked Then
                    Call addNiceScrollParams(tFiles, "#maincontainer", True, False, False, -1, 10000, -1, "")
                End If

                ' Hovering shows a tile's option band and clears the count background. If counts
                ' are set to hidden, the count is also shown only while hovering.
                tFiles.Append("$('body').on('mouseleave', 'div.hvitem', function(){ ")
                tFiles.Append("  var ln = $(this).attr('data-ln');")
                tFiles.Append("  var fid = $(this).attr('data-fid');")
                tFiles.Append("  $('#f' + ln + '_div_band').css('display','none'); ")
                tFiles.Append("  $('#' + fid + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
                If Not frmSettings.chkShowImageTagCategoryCounts.Checked Then
                    tFiles.Append("  $('#' + fid + '_cnt').css('display', 'none');  ")
                End If

                tFiles.Append("}).on('mouseenter', 'div.hvitem', function(){ ")
                tFiles.Append("  var ln = $(this).attr('data-ln');")
                tFiles.Append("  var fid = $(this).attr('data-fid');")
                tFiles.Append("  $('#f' + ln + '_div_band').css('display','inline'); ")
                tFiles.Append("  $('#' + fid + '_cnt').css('background', 'none');  ")
                If Not frmSettings.chkShowImageTagCategoryCounts.Checked Then
                    tFiles.Append("  $('#' + fid + '_cnt').css('display', 'inline');  ")
                End If
                ' Right-click selects the tile's tag and records its position, before the
                ' PopupMenuTags context menu set earlier is used.
                tFiles.Append("}).on('contextmenu', 'div.hvitem', function(){ ")
                tFiles.Append("  var pos = $(this).attr('data-position');")
                tFiles.Append("  var tagcategoryidx = $(this).attr('data-tagcategoryidx');")
                tFiles.Append("  window.external.doSelectImageTagCategory(tagcategoryidx, pos, true, false); ")
                tFiles.Append("  window.external.setCurrentImageTagPosition(pos); ")
                tFiles.Append("  }).on('click', '.ezfp-taginfo', function(){ ")
                tFiles.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                tFiles.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                tFiles.Append("      window.external.doImageTagCategoryOptions(7, tagcategoryidx, pos); ")
                ' Ctrl or Shift click toggles selection. A plain click asks the host to open the
                ' tag with option 4.
                tFiles.Append("}).on('click', 'img.ezfp-imgfolder', function(e){ ")
                tFiles.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                tFiles.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                tFiles.Append("  if (e.ctrlKey || e.shiftKey){ ")
                tFiles.Append("      window.external.doSelectImageTagCategory(tagcategoryidx, pos, false, false); ")
                tFiles.Append("  } else { ")
                tFiles.Append("      window.external.doImageTagCategoryOptions(4, tagcategoryidx, pos); ")
                tFiles.Append("  } ")
                tFiles.Append("}).on('click', 'div.ezfpfoldername', function(){ ")
                tFiles.Append("  var pos = $(this).parents('div.hvitem').last().attr('data-position');")
                tFiles.Append("  var tagcategoryidx = $(this).parents('div.hvitem').last().attr('data-tagcategoryidx');")
                tFiles.Append("  window.external.doSelectImageTagCategory(tagcategoryidx, pos, false, false); ")
                tFiles.Append("}).on('click', 'div.ezfp-loadnext', function(){ ")
                tFiles.Append("    doShowEZFPLoading(1, ezfp_next_page); ")
                tFiles.Append("}).on('click', 'div.ezfp-loadprev', function(){ ")
                tFiles.Append("    doShowEZFPLoading(2, ezfp_prev_page); ")
                tFiles.Append("}); ")

                doAddSelectable(tFiles, mediaTypes.imagetagcategory, True)
                doAddEditableFieldEvents(tFiles, 1, True)
                doAddImagePageMenuClickEventHandlers(tFiles, True)
                ' Page number links rebuild the page through the host. The dynamic prev and next
                ' handlers instead load more content in place.
                doAddPageNavClickEventHandlers(tFiles, "window.external.doNavigateImageTagPage(" & tagcategoryidx & ", $(this).attr('data-page'))", True)
                doAddPageNavDynClickEventHandlers(tFiles, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                doAddPageNavDynClickEventHandlers(tFiles, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)
                doAddHeaderMenuEvents(tFiles, True)
                doAddPageNavEvents(tFiles, True)
                doAddMediaFilterListeners(tFiles, 5, True)

                tFiles.Append("});")
                tFiles.Append("</script>")

            End If

        End If

        ' Full build: write the HTML to a temp file and navigate WebBrowser2 to it.
        If Not loadmore Then

            tFiles.Append("</BODY></HTML>")
            ' The last argument tells the mask routine where the user came from: 0 from this
            ' tag-category page, 1 from the images page, otherwise -1.
            doMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, Me, swipeImageWeb, If(iLastImagePage = 3, 0, If(iLastImagePage = IMAGE_PAGE_IMAGES, 1, -1)))
            Call QuickWriteFile(LocalAppDataTempFolder & "\imagelibrary.htm", tFiles.ToString, False, False)
            elapsedTimerInit()
            ' bWebWait is set before navigating so the wait loop below has a flag to watch.
            bWebWait = True

            webnav(WebBrowser2, LocalAppDataTempFolder & "\imagelibrary.htm")

            ' Pumps events until bWebWait is cleared elsewhere or elapsedTime exceeds 8, so a page
            ' that never signals loaded cannot hang the call.
            While bWebWait
                If elapsedTime() > 8 Then Exit While
                DoEvents(False)
            End While

            Me.Refresh()

            ' Restores the highlight on the last selected tag once the document is showing.
            If bhasFiles Then
                Call doHighlightLastSelectedImageTag()
            End If
        Else

            ' Load-more: the tile markup is escaped so it can sit inside a single-quoted
            ' JavaScript string literal.
            Dim sContents As String = tFiles.ToString
            sContents = EscapeHTML(sContents)

            execJSScript(WebBrowser2, "moreType='T';", False)

            ' Next-page loads update ezfp_next_page and the next button, then append the tiles to
            ' the isotope grid.
            Select Case loadmoreType

                Case 1   'next page
                    execJSScript(WebBrowser2, "ezfp_next_page=" & IIf(page + 1 <= lm, page + 1, 0) & ";", False)
                    If page + 1 <= lm Then
                        execJSScript(WebBrowser2, "$('#ezfppagenavnext').attr('data-page', '" & page + 1 & "');", False)
                    End If
                    execJSScript(WebBrowser2, "var $newItems = $('" & sContents & "'); $('#container').append($newItems).isotope( 'appended', $newItems);", False)
                Case 2   'previous page
                    execJSScript(WebBrowser2, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)
                    If page - 1 > 0 Then
                        execJSScript(WebBrowser2, "$('#ezfppagenavprev').attr('data-page', '" & page - 1 & "');", False)
                    End If
                    ' Prepended tiles need isotope to reload its items and re-sort by original
                    ' order. A plain append notification would place them after the existing ones.
                    execJSScript(WebBrowser2, "var $newItems = $('" & sContents & "'); $('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)

            End Select
            ' Moves the active page marker from every old page link to the one for the page just
            ' loaded.
            execJSScript(WebBrowser2, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
            execJSScript(WebBrowser2, "$('#pagenav" & page & "').addClass('ezfp_pagenavactive');", False)

            ' Lets the browser process the injected content before the loading indicators are
            ' updated.
            DoEvents(False)
            tFiles.Clear()
            ' The loading icon is shown again only if more pages remain in that direction.
            Select Case loadmoreType
                Case 1   'next page
                    doUpdateLoadingNextDiv(WebBrowser2, page, lm)
                    If page < lm Then
                        execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                    End If
                Case 2   'prev page
                    doUpdateLoadingPrevDiv(WebBrowser2, page, lm)
                    If page > 1 Then
                        execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                    End If
            End Select
            ' Clears the page's busy flag so scrolling can trigger the next load-more.
            execJSScript(WebBrowser2, "ezfp_loadingmore = 0;", False)
            If frmSettings.chkSmoothScrolling.Checked Then
                execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().resize();", False)
            End If

            Select Case loadmoreType
                Case 2   'prev page
                    ' sFilesPerPage still holds the last tile's stripped name. Both this line and
                    ' the script append "_td", which gives the name_td_td id each tile div was
                    ' given, so the view scrolls to that tile.
                    If sFilesPerPage.Trim.Length > 0 Then
                        sFilesPerPage = sFilesPerPage & "_td"
                        execJSScript(WebBrowser2, "var pElement = document.getElementById(""" & sFilesPerPage & "_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#" & sFilesPerPage & "_td', 100);}  }", False)
                    End If
            End Select
            ' Removes the next and previous buttons when the first or last page has been reached.
            doRemoveNextPrevPageButtons(page, lm, WebBrowser2)
        End If

        ' Counts are loaded after the page exists, because the worker fills in each tile's hidden
        ' count span by id.
        If bhasFiles Then
            doStartImageTagCountBackgroundProcess()
        End If

        tFiles = Nothing

        Me.Refresh()
        Call displayStatus("", False, -1, False)

    End Sub
    
#End Region


End Class
