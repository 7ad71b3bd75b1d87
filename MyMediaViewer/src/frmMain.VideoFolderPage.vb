' Builds the video folder browser as an HTML page for the embedded WebBrowser, where each folder
' or category becomes a thumbnail tile. A full render reorders the shared
' l_videoFolderInfo.totalFolders list by the chosen sort, writes a whole document to
' videolibrary.htm and navigates to it. A load-more call skips the sort and paging count, builds
' only one page of tiles, and injects them into the live page through execJSScript, appending or
' prepending them. Static locals keep the page count and folder total between these calls. Each
' tile carries data attributes that the generated jQuery handlers pass back to the host through
' window.external, and the folder video count background process is stopped at the start and
' restarted once the tiles exist.
Imports System.Data.SqlServerCe
Imports System.IO.Compression
Imports System.Text
Imports MediaInfoNET
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor.Formats.Iptc
Imports System.ComponentModel
Imports System.Management
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.Text.RegularExpressions
Imports r = System.Text.RegularExpressions.Regex
Imports Newtonsoft.Json
Partial Public Class frmMain

#Region "Video Folder Page "
    ''' <summary>
    ''' Category of the last rendered folder page; a call with a blank category falls back to it.
    ''' </summary>
    Private current_vid_category As String = ""

    ''' <summary>
    ''' Renders one page of folder tiles; page is 1-based and 0 means the last page shown. With
    ''' loadmore False the whole document is rebuilt and navigated. With loadmore True only the
    ''' tiles for that page are built and sent to the live page: loadmoreType 1 appends them after
    ''' the existing tiles and loadmoreType 2 prepends them.
    ''' </summary>
    Public Sub doGenerateVideoFolderPage(ByVal category As String, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)
        ' docData collects the whole output; headerData holds one tile's outer markup and
        ' photoData its thumbnail part, which is nested into headerData before the tile is added
        ' to docData.
        Dim docData As New StringBuilder
        Dim headerData As New StringBuilder
        Dim photoData As New StringBuilder
        Dim needsmall As Boolean = False
        Dim key As String = ""
        Dim displayFolder As String = ""
        Dim maxRecsPerPage As Integer
        Dim error_msg As String
        Dim mainheader As String
        ' Static locals keep their values across calls on this form, so a load-more call reuses
        ' totalPages and totalMedia from the last full render, and page 0 can fall back to the
        ' last page number.
        Static current_vid_pagenumber As Integer
        Static totalPages As Integer
        Static totalMedia As Integer
        If Not optVidOptions7.Checked Then
            optVidOptions7.Checked = True
        End If
        isVideoBlankPage = False
        gIsSelectAllMediaInFoldersEvent = False

        ' Example: after page 3 of "Movies" was shown, a call with ("", 0) redisplays "Movies"
        ' page 3; on the first call with page 0 the next line turns it into 1.
        If category.Trim.Length = 0 Then category = current_vid_category
        If page = 0 Then page = current_vid_pagenumber
        If page = 0 Then page = 1 'when page is not valid or not set then always default to page 1 to display the latest images
        current_vid_category = category
        current_vid_pagenumber = page
        docData.Clear()
        headerData.Clear()
        photoData.Clear()
        ' Leaving the clips or playlist view first hides those panels and the media player, so the
        ' folder page is not drawn under them.
        If bShowingVideoClips Or bShowingPlaylist Then
            doNavHomeVideos(True) 'hide panels and media player
        End If
        ' Clears the previous grid data, visible items, search and folder filters, and stops the
        ' page, tag-count and async content workers before the new page is built.
        doClearVideoGridData()
        g_VisibleMediaItems.clearVideoItems()
        doInitGlobalVideoSettings()
        bViewingVideoFavorites = False
        bShowAllVideosInFolders = False
        g_bypassKeyboardShortcuts = False
        clearSearchFilters(True, False, False, False, False, False)
        doClearVideoFilters(mediaTypes.folder)
        doStopVideoPageBackgroundProcess()
        doStopVideoTagCountBackgroundProcess()
        doCancelContentAsyncProcess()
        bNoSearchPrompt = False
        bFindVidDuplicates = False
        g_MovieSavedSearch = "" 'reset
        selectVideoTagByID = ""
        ' The previous page id is kept in iLastVideoPage, and the transition direction chosen when
        ' the new page is masked in depends on it.
        iLastVideoPage = iVideoPage
        iVideoPage = 1
        g_VideoObjectContext = 1
        If frmTagImage.Visible Then frmTagImage.Close()
        ' The folder video count worker is stopped here and started again at the end of the call,
        ' after the tiles are in place.
        doStopFolderVideoCountBackgroundProcess()
        ' %20 sequences become spaces before the name is stored in gvCategory and later passed to
        ' getCategoryIdByName.
        category = Replace(category, "%20", " ")
        If category <> "" Then
            gvCategory = category
        End If
        ' gvFolder gets the literal marker HASFOLDERS and gPicture is cleared for the folder view.
        gvFolder = "HASFOLDERS"
        gPicture = ""
        doToggleVideoDisplaySettings(0)
        ' maxRecsPerPage, the number of tiles per page, comes from the saved folder display
        ' settings and falls back to 100 when isoThumbsPerPage is Nothing.
        Dim obj As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_folders)
        Dim thumbratio As Double = (CDbl(obj.thumbSize) / 100)
        If IsNothing(obj.isoThumbsPerPage) Then
            obj.isoThumbsPerPage = 100
        End If
        maxRecsPerPage = obj.isoThumbsPerPage

        ' Right clicks in the browser use the category and folder popup menu while this page is
        ' shown.
        WebBrowser1.ContextMenuStrip = PopupMenuCategoriesFolders

        updateStatusStrip(0, False, "") 'clear
        g_QuickVideofilter = ""
        '---clear old folder values-------------------------------------------
        currentFolderName = ""
        '--------------------------------------------------------------------
        If page <= 0 Then page = 1
        Dim j As Integer = 0
        Dim i As Integer
        Dim recStart As Integer
        Dim recEnd As Integer
        ' The wait status is shown for the whole build and cleared at the very end of the method.
        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
        ' Favorite folders always fit on one page: every folder is shown from record 1, and the
        ' page navigation is left out further down.
        If currentvnavData.favoritefolders Then
            bViewingVideoFavoriteFolders = True
            totalPages = 1
            maxRecsPerPage = l_videoFolderInfo.totalFolders.Count
            recStart = 1
            recEnd = l_videoFolderInfo.totalFolders.Count
            totalMedia = l_videoFolderInfo.totalFolders.Count
        Else
            'not on a vfolder sub-page otherwise bViewingVideoFolders is already set to true. So set it here.
            bViewingVideoFavoriteFolders = False
            ' The page count and total are computed only on a full render; load-more calls keep
            ' the static values from that render.
            If Not loadmore Then
                totalPages = 0
                totalMedia = 0
                totalMedia = l_videoFolderInfo.totalFolders.Count
                ' Counts pages as the ceiling of the folder count over maxRecsPerPage. Example:
                ' 250 folders at 100 per page reaches j = 100 twice, giving 2 pages, and the 50
                ' left over add a third.
                For i = 1 To l_videoFolderInfo.totalFolders.Count
                    j += 1
                    If j = maxRecsPerPage Then
                        totalPages += 1
                        j = 0
                    End If
                Next
                If j > 0 Then
                    totalPages += 1
                End If
            End If
            ' Out-of-range pages are clamped to the last page. With no pages at all, page becomes
            ' 0 and recStart keeps its default of 0; the page is then built only if folder filters
            ' are active.
            If page > totalPages Then page = totalPages
            If totalPages <> 0 Then
                If page > 1 Then
                    ' recStart is the 1-based number of the first record on the page: page 3 at
                    ' 100 per page gives ((3 - 1) * 100) + 1 = 201.
                    recStart = ((page - 1) * maxRecsPerPage) + 1
                Else
                    recStart = 1
                End If
            End If
        End If
        ' Sorting happens only on a full render, so a load-more call indexes the same order the
        ' first page was built from.
        If Not loadmore Then
            gvCategoryid = getCategoryIdByName(gvCategory, 0)
            'allow user to sort videofolders by name or date. new SQL does not contain any sorting info so we must do it here in VB
            If l_videoFolderInfo.totalFolders.Count > 0 Then
                ' tempCollection holds category entries so they can be put back at the front after
                ' sorting. It is keyed by the entry itself, so repeated category entries collapse
                ' to one.
                Dim tempCollection As New Collection
                ' Only path and date sorting pull categories out. With name sorting they stay in
                ' the list and are ordered together with the folders.
                Select Case g_videofoldersort.key.ToLower
                    Case "path", "date" 'remove categories and add to beginning of list
                        ' Loops over a copy made by ToList because entries are removed from the
                        ' list inside the loop.
                        For Each videofolder As String In l_videoFolderInfo.totalFolders.ToList
                            If videofolder.EndsWith(EZFP_CATEGORY) Then
                                If Not tempCollection.Contains(videofolder) Then tempCollection.Add(videofolder, videofolder)
                                l_videoFolderInfo.totalFolders.Remove(videofolder)
                            End If
                        Next
                End Select

                Select Case g_videofoldersort.key.ToLower
                    Case "path", "name"

                        Dim ezfpSortingSorted As New Dictionary(Of String, String) 'so that we can handle duplicate foldername. Try to display path to differentiate them

                        Select Case g_videofoldersort.key.ToLower
                            Case "path" 'make sure the key we are using is unique. this can happen when a category path is added for each category it is assigned to. We can use a group_concat to prevent this. but for now just use the linenum field so that we can ensure uniqueness
                                For Each videofolder As String In l_videoFolderInfo.totalFolders

                                    j = 0
                                    ' A repeated path gets a growing counter suffix: the second
                                    ' "C:\a" becomes "C:\a1", and a third becomes "C:\a12",
                                    ' because j keeps counting and each step appends to the
                                    ' already suffixed key.
                                    Dim sortKey As String = videofolder
                                    'the path is the key. make sure the path is unique since we might have the same category path listed more than once
                                    While ezfpSortingSorted.ContainsKey(sortKey)
                                        j += 1
                                        sortKey = sortKey & j
                                    End While
                                    ' The dictionary maps the unique sort key back to the original
                                    ' list entry, which is what gets re-added after sorting.
                                    ezfpSortingSorted.Add(sortKey, videofolder)
                                Next
                            Case "name"
                                ' With name sorting, the key is the folder's display name, not its
                                ' full path.
                                For Each srcFolder As String In l_videoFolderInfo.totalFolders
                                    displayFolder = srcFolder
                                    If Not displayFolder.EndsWith(EZFP_CATEGORY) Then 'do not sort base on name. stripping search folder from category path gives the name of the category folder which should never be used for sorting by name
                                        ' In favorite-folder mode, doGetRootVideoFoldersFromPath
                                        ' is called with the path before
                                        ' getDisplayNameFromRootFolders reads
                                        ' l_videoFolderInfo.totalRootFolders.
                                        If currentvnavData.favoritefolders Then doGetRootVideoFoldersFromPath(srcFolder)
                                        displayFolder = getDisplayNameFromRootFolders(l_videoFolderInfo.totalRootFolders, srcFolder)

                                        If displayFolder.Replace("\", "").Trim.Length = 0 Then
                                            displayFolder = srcFolder 'root folder name is the search folder name append \ to search folder name to get a unique substring to strip away
                                        End If
                                        ' Keeps the last folder segment and trims one leading and
                                        ' one trailing backslash, so a value such as "\Holiday\"
                                        ' ends up as "Holiday".
                                        displayFolder = getFolderFromPath(displayFolder)
                                        If displayFolder.StartsWith("\") Then
                                            displayFolder = displayFolder.Substring(1)
                                        End If
                                        If displayFolder.EndsWith("\") Then
                                            displayFolder = displayFolder.Substring(0, displayFolder.Length - 1)
                                        End If
                                        ' Duplicate names get the same counter suffix as paths:
                                        ' two folders named "Holiday" sort as "Holiday" and
                                        ' "Holiday1".
                                        j = 0

                                        'the path is the key. make sure the path is unique since we might have the same category path listed more than once
                                        While ezfpSortingSorted.ContainsKey(displayFolder)
                                            j += 1
                                            displayFolder = displayFolder & j
                                        End While
                                    End If
                                    ' Category entries skip the name logic and are added under
                                    ' their full string.
                                    ezfpSortingSorted.Add(displayFolder, srcFolder)
                                Next
                        End Select
                        ' The list is rebuilt in place: category entries held back earlier come
                        ' first, then the sorted folders.
                        l_videoFolderInfo.totalFolders.Clear()
                        If Not IsNothing(tempCollection) Then
                            For Each fldr In tempCollection
                                l_videoFolderInfo.totalFolders.Add(fldr)
                            Next
                        End If
                        ' The keys are sorted with the default string comparer, so the order
                        ' follows the sort key, including any counter suffix. Descending order
                        ' walks the sorted keys backwards, and the categories stay at the front
                        ' either way.
                        Dim ezfpsortkeys As List(Of String) = ezfpSortingSorted.Keys.ToList
                        ezfpsortkeys.Sort()
                        'sort the release order.
                        If g_videofoldersort.asc Then
                            For Each fname In ezfpsortkeys
                                l_videoFolderInfo.totalFolders.Add(ezfpSortingSorted.Item(fname))
                            Next
                        Else
                            For j = ezfpsortkeys.Count - 1 To 0 Step -1
                                l_videoFolderInfo.totalFolders.Add(ezfpSortingSorted.Item(ezfpsortkeys(j)))
                            Next
                        End If

                    Case "date"
                        ' The array is sized to the list after categories were removed, one slot
                        ' per remaining folder.
                        Dim sortarr(l_videoFolderInfo.totalFolders.Count - 1) As ezfpFolderInfo
                        i = 0
                        For Each photofolder As String In l_videoFolderInfo.totalFolders
                            ' The multi-folder and root-folder markers are stripped so the value
                            ' is a usable directory path. The stripped path is what gets written
                            ' back into the list.
                            photofolder = photofolder.ToString.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                            Dim info As ezfpFolderInfo = New ezfpFolderInfo
                            info.folder = photofolder
                            ' Each folder's creation time on disk is read with
                            ' Directory.GetCreationTime.
                            info.createdate = System.IO.Directory.GetCreationTime(photofolder)
                            sortarr(i) = info
                            i += 1
                        Next
                        ' Array.Sort with this comparison puts the oldest folders first; folders
                        ' with equal creation times may come out in any order.
                        Array.Sort(sortarr, Function(d1, d2) d1.createdate.CompareTo(d2.createdate))
                        l_videoFolderInfo.totalFolders.Clear()
                        If Not IsNothing(tempCollection) Then
                            For Each fldr In tempCollection
                                l_videoFolderInfo.totalFolders.Add(fldr)
                            Next
                        End If
                        ' Ascending gives oldest first and descending gives newest first, in both
                        ' cases after the category entries.
                        If g_videofoldersort.asc Then
                            For Each sortedfolder As ezfpFolderInfo In sortarr
                                l_videoFolderInfo.totalFolders.Add(sortedfolder.folder)
                            Next
                        Else
                            For j = sortarr.Length - 1 To 0 Step -1
                                l_videoFolderInfo.totalFolders.Add(sortarr(j).folder)
                            Next
                        End If
                End Select
            End If
        End If
        i = 0
        j = 0
        'if no records show something went wrong with creating media folder cache.
        Dim isvalidqry As Boolean = l_videoFolderInfo.totalFolders.Count > 0
        ' With filters active, an empty result still gets a full page with its filter panel, so
        ' the page shows the "No folders found" body instead of being skipped.
        If totalPages > 0 Or g_ezfp_videofolder_filters.hasFilters Then 'make sure something would display before generating page. otherwise leave current page displayed (this is most often a blank search result)
            recEnd = l_videoFolderInfo.totalFolders.Count
            ' Only a full render writes the head, body, header bar and container openings; a
            ' load-more batch consists of tiles only.
            If Not loadmore Then
                If frmMediaInfo.Visible Then
                    frmMediaInfo.Close()
                End If

                ' Continuous scrolling is passed through from chkVidContScroll; the other
                ' arguments are fixed for this folder page.
                docData.Append(doGenerateHeaderStyleAndScripts("", True, page, False, False, True, "", False, False, "", True, "maincontainer", False, 2, False, 0, False, False, False, False, True, frmSettings.chkVidContScroll.Checked, False, True, False, False, False, True, True, False, True, False))
                ' Sets the paging variables the page script reads, where 0 means there is no such
                ' page. Example: page 1 of 3 gives prev 0 and next 2, and page 3 of 3 gives prev 2
                ' and next 0.
                docData.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1; moreType='F'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf(page + 1 <= totalPages, page + 1, 0) & "; ")
                docData.Append("var ezfp_top_page = true; ")
                ' ezfp_loadingmore starts at 0, and each load-more call sets it back to 0 when it
                ' finishes.
                docData.Append("var ezfp_loadingmore = 0; ")

                docData.Append("</script>")
                docData.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")
                ' Empty results get the "no media" CSS and body instead of the normal body class.
                If Not isvalidqry Then
                    doAddNoMediaFoundCSS(docData)
                End If

                docData.Append("</head>")
                If isvalidqry Then
                    docData.Append("<BODY class=""ezfp-body-main"">")
                Else
                    doAddNoMediaFoundBody(docData)
                End If
                docData.Append(doAddScrollToTopSpan)
                doAddDisplayOptionsPanel(docData, mediaTypes.photos, -1, True, True, False)

                ' The title comes from the last navigation entry; when its fpath is blank, the
                ' display name is used for both parts.
                Dim mainheadStart As String = ""
                Dim mainheadEnd As String = ""
                mainheadStart = vidnavigationObj(vidnavigationObj.Count - 1).displayname
                mainheadEnd = vidnavigationObj(vidnavigationObj.Count - 1).fpath
                If mainheadEnd.Trim.Length = 0 Then mainheadEnd = mainheadStart

                doGenerateVideoHeader(docData, 4, False, mainheadStart, False, False, False)
                doAddDropTargetComponents(docData, mediaTypes.movie)
                i = 0
                mainheader = ""



                docData.Append("<div class='headerpagediv'>")
                docData.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                docData.Append("<td width='25%'>")
                ' On IE 9 or later the title gets two extra wrapper divs, which the matching check
                ' below closes.
                If IEVersion >= 9 Then
                    docData.Append("<div style='position:relative;'>")
                    docData.Append("<div class='ezfpleftheader'>")
                End If
                docData.Append("<span class='ezfpheadertitle'>")
                buildNavigationBreadCrumbs(docData, mediaTypes.folder)

                doSetApplicationTitle(docData, mainheadStart, False, mainheadEnd, 0)
                docData.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                ' With filters active the count reads as the filtered total "of" the original
                ' total, for example " (12 of 40 ..."; otherwise only the total is shown. The
                ' selected-folder count and the closing bracket follow.
                If g_ezfp_videofolder_filters.hasFilters Then
                    docData.Append(" (" & Format$(totalMedia, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_videofolder_filters.originalCount, mediaTypes.videofolder))
                Else
                    docData.Append(" (" & doGetMediaCountDisplayString(totalMedia, mediaTypes.videofolder))
                End If
                docData.Append(getSelectedMediaDisplayCount(g_selectedVideoFolders.Count, False))
                ' doUpdateSelectedMediaDisplay is called for video folders while the header is
                ' built.
                doUpdateSelectedMediaDisplay(mediaTypes.videofolder, True)
                docData.Append(")")
                docData.Append("</span>")
                docData.Append("</span>")

                If IEVersion >= 9 Then
                    docData.Append("</div>")
                    docData.Append("</div>")
                End If
                docData.Append("</td>")
                docData.Append("<td width='50%' class='cell-center'>")
                ' Page links are skipped for favorite folders because they always fit on one page.
                ' The goto link appears only when there is more than one page and passes the
                ' current and total page numbers.
                If Not currentvnavData.favoritefolders Then
                    doBuildPageNavigation(docData, page, totalPages, 0)
                    If totalPages > 1 Then docData.Append(" <a style='margin-left:15px;' title='Goto page' href='' onclick='window.external.doGotoVideoPage(" & page & ", " & totalPages & ", 2)' class='ezfp_pagenav'>goto</a>")
                End If
                ' The clear-selection icon is shown only while folders are selected, and the "show
                ' videos" link drops its left margin so it sits right next to the icon.
                docData.Append(" <span style='margin-left:15px; font-weight:bold; display:" & IIf(g_selectedVideoFolders.Count > 0, "inline", "none") & ";' id='ezfp-selected-folders' title='clear selected folders' onclick='window.external.doVideoFolderOptions(-1, 6, 0)' class='ezfp_pagenav'><span class = 'glyphicon glyphicon-remove'></span></span>")
                docData.Append(" <a id='ezfp-showall-videos' style='margin-left:" & IIf(g_selectedVideoFolders.Count > 0, "0px", "15px") & ";' href='' onclick='window.external.doShowAllVideosInFolders()' class='ezfp_pagenav' title='" & getSelectedMediaTooltip(mediaTypes.videofolder, 0) & "'>show videos</a>")
                doAddMediaFilterButton(docData, mediaTypes.videofolder)
                docData.Append("</td>")
                'leave this cell blank
                docData.Append("<td width='25%'>")
                docData.Append("</td>")
                docData.Append("</tr></table>")
                docData.Append("</div>")
                doAddVideoFolderFilterPanel(docData)
                ' When continuous scrolling is on and this is not page 1, a loading area is put
                ' above the tiles so earlier pages can be prepended.
                If isvalidqry Then
                    docData.Append("<div class='maincontainer' id='maincontainer'>")
                    docData.Append("<span id='top'></span>")
                    If page > 1 AndAlso frmSettings.chkVidContScroll.Checked Then
                        doAddLoadingMoreTopDiv(docData)
                    End If
                    docData.Append("<div id='container'>")
                Else '--if no videos running on browse folder
                    ' With no folders, the "No folders found" message takes the place of the tile
                    ' container.
                    error_msg = "No folders found"
                    doAddNoMediaFoundDiv(docData, error_msg)
                End If
            End If
            ' g_CurrentVideoFolderPosition holds the 0-based index of the topmost tile: 200 for
            ' page 3 at 100 per page. Appending (type 1) leaves it alone because the top tile does
            ' not change.
            If Not loadmore Or loadmoreType = 2 Then
                g_CurrentVideoFolderPosition = recStart - 1
            End If

            j = 0
            If isvalidqry Then
                ' id and _thumbimg are declared outside the loop, so they keep the previous tile's
                ' values unless the current iteration assigns them.
                Dim id As String
                Dim _thumbimg As String
                ' Builds at most maxRecsPerPage tiles from recStart and stops early at the end of
                ' the list. Example: 250 folders at 100 per page give 50 tiles on page 3.
                For j = 1 To maxRecsPerPage
                    headerData.Clear()
                    ' recStart is 1-based, so recStart - 1 is the list index; the same value is
                    ' written to data-position for the handlers.
                    Dim folderPath As String = l_videoFolderInfo.totalFolders.Item(recStart - 1)
                    Dim isRootFolder As Boolean = False
                    Dim ismulti As Boolean = False
                    Dim iniExists As Boolean = False
                    Dim previewMedia As String = ""
                    Dim sourcemedia As String = ""
                    Dim showFilteredTagged As Boolean = False
                    Dim ezfp_catnum As Integer = 0
                    Dim isCategoryFolder As Boolean = False
                    ' The stripped path is used in tooltips, and for category tiles also as the
                    ' name and the category lookup value.
                    Dim defaultVideoFolderThumb As String = stripDescriptors(folderPath)
                    key = ""
                    Dim fullImageThumb As String = ""
                    ' A tile is treated as a category only in the favorite-folders category and
                    ' only when its entry ends with EZFP_CATEGORY.
                    If gvCategory.Equals(EZFP_FAVORITE_FOLDERS) AndAlso folderPath.EndsWith(EZFP_CATEGORY) Then
                        isCategoryFolder = True
                    End If
                    If isCategoryFolder Then
                        ' Scans the category cache in dictionary order; ezfp_catnum is the 1-based
                        ' position of the matching entry and becomes the tile's data-catnum.
                        For Each categoryFolder As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                            ezfp_catnum += 1
                            key = categoryFolder.Key
                            If folderPath.Equals(key & EZFP_CATEGORY) Then
                                previewMedia = EZFP_CATEGORY & stripCharacters(key)
                                doGetVideoCategoryStats(sourcemedia, ismulti, previewMedia, ezfp_catnum, categoryFolder.Value)
                                key = stripCharacters(categoryFolder.Key)
                                id = key & "_td"
                                Exit For
                            End If
                        Next
                        ' Category tiles count as loaded, so their count span is visible from the
                        ' start.
                        iniExists = True
                    Else
                        ' The return value becomes iniExists, which drives data-isloaded and count
                        ' visibility. Tiles with data-isloaded 0 are sent to doValidateVideoFolder
                        ' by the page handlers before any action.
                        iniExists = doGetFolderStatsForVideos(folderPath, key, previewMedia, sourcemedia, id, isRootFolder, ismulti, needsmall, fullImageThumb, _thumbimg, category, showFilteredTagged, EZFP_FOLDER_THUMB, False, False, False)
                    End If

                    ' Favorites are looked up by the raw entry. The selection lookup prefixes
                    ' EZFP_MULTI_FOLDER for multi folders, so selected entries must carry the same
                    ' prefix to match.
                    Dim favorite As Boolean = favoriteVideoFolders.Contains(folderPath)
                    Dim tempselected As Boolean = g_selectedVideoFolders.Contains(IIf(ismulti, EZFP_MULTI_FOLDER, "") & l_videoFolderInfo.totalFolders.Item(recStart - 1))
                    ' Outer tile element. Its data attributes (key, id, 0-based position, multi,
                    ' root, page, loaded flag and category number) are what the delegated jQuery
                    ' handlers read and pass to window.external.
                    headerData.Append("<div class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & IIf(tempselected, " ezfp-image-item-selected", "") & "' id='" & id & "_td' ")
                    headerData.Append("data-ln='" & key & "' ")
                    headerData.Append("data-fid='" & id & "' ")
                    headerData.Append("data-position='" & recStart - 1 & "' ")
                    headerData.Append("data-multi='" & IIf(ismulti, 1, 0) & "' ")
                    headerData.Append("data-root='" & IIf(isRootFolder, 1, 0) & "' ")
                    headerData.Append("data-page='" & page & "' ")
                    headerData.Append("data-isloaded='" & IIf(iniExists, 1, 0) & "' ")
                    headerData.Append("data-catnum='" & IIf(isCategoryFolder, ezfp_catnum, 0) & "' ")
                    headerData.Append("> ")

                    headerData.Append("<div style='position:relative;'>")
                    headerData.Append("<div class='mediaitem-container-r'>")

                    ' The label is the stripped path for categories and
                    ' getVideoFolderDisplayNameByPath for folders.
                    If isCategoryFolder Then
                        displayFolder = defaultVideoFolderThumb
                    Else
                        displayFolder = getVideoFolderDisplayNameByPath(folderPath, isRootFolder, False)
                    End If
                    Dim _thumbwidth As Integer
                    Dim _thumbheight As Integer
                    Dim _thumbisScaled As Boolean = False
                    Dim _thumbscaledWidth As Integer
                    Dim _thumbscaledHeight As Integer
                    Dim mediaresizeWidth As Integer
                    Dim mediaresizeheight As Integer
                    Dim cropLeft As Integer
                    Dim cropRight As Integer
                    Dim cropTop As Integer
                    Dim cropBottom As Integer

                    ' The category thumbnail is looked up under "category_thumb_" plus ezfpDBID
                    ' and the category id. Its dimensions are computed from that name first;
                    ' afterwards a blank name becomes the empty-folder graphic and any other name
                    ' is prefixed with ezfpImageThumbURIFolder.
                    If isCategoryFolder Then
                        Dim catid As Integer = getCategoryIdByName(defaultVideoFolderThumb, 0)
                        fullImageThumb = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & catid, False)
                        doCalculateCategoryThumbDimensions(fullImageThumb, _thumbwidth, _thumbheight, _thumbisScaled, mediaresizeWidth, mediaresizeheight, cropLeft, cropRight, cropTop, cropBottom, _thumbscaledWidth, _thumbscaledHeight, 8)

                        If fullImageThumb = "" Then
                            fullImageThumb = "../graphics/empty-folder.png"
                        Else
                            fullImageThumb = ezfpImageThumbURIFolder & fullImageThumb
                        End If
                        _thumbimg = fullImageThumb
                    Else
                        doCalculateFolderThumbDimensions(fullImageThumb, folderPath, needsmall, _thumbwidth, _thumbheight, _thumbisScaled, mediaresizeWidth, mediaresizeheight, cropLeft, cropRight, cropTop, cropBottom, _thumbscaledWidth, _thumbscaledHeight, 8)
                    End If
                    ' The thumbnail box is sized to the computed resize dimensions and gets the
                    ' favorite container class when the folder is a favorite.
                    photoData.Append("<div class='main-ezfpimagefolder " & "f" & key & "_container" & If(favorite, " ezfp-fav-container", "") & "' style='width:" & mediaresizeWidth & "px; height:" & mediaresizeheight & "px;'>")
                    photoData.Append(addSelectionCheckbox("", "toggle selection"))
                    ' Without a thumbnail, the image is centred in the box: a 160x120 image in a
                    ' 200x150 box is placed at top (150 - 120) / 2 = 15 and left (200 - 160) / 2 =
                    ' 20.
                    If fullImageThumb.Trim.Length = 0 Then
                        photoData.Append("<div id='" & key & "_imgdiv' style='position:absolute; top:" & CInt((mediaresizeheight - _thumbheight) / 2) & "px; left:" & CInt((mediaresizeWidth - _thumbwidth) / 2) & "px;'>")
                    Else
                        ' With a thumbnail, the image div is clipped to the crop values and
                        ' shifted by negative offsets taken from the scaled size.
                        photoData.Append("<div id='" & key & "_imgdiv' style='position:absolute; clip:rect(" & cropLeft & "px " & cropRight & "px " & cropTop & "px " & cropBottom & "px); top:" & (0 - _thumbscaledWidth) & "px; left:" & (0 - _thumbscaledHeight) & "px;'>")
                    End If

                    photoData.Append("<IMG id=""" & key & "_img"" data-fid=""" & id & """ class=""ezfp-imgfolder ezfp-hover-image"" style=""width:" & _thumbwidth & "px; height:" & _thumbheight & "px; vertical-align: bottom;"" src=""" & _thumbimg & """ title=""view " & defaultVideoFolderThumb & """>")

                    photoData.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='f_" & id & "_img_overlay'></div>")
                    photoData.Append("</div>")

                    ' The count is hidden by CSS display when folder counts are turned off, and
                    ' kept invisible until the folder stats are loaded; updateFolderObjectById in
                    ' the page script reveals it.
                    photoData.Append("<span style='display:" & If(frmSettings.chkShowVideoFolderCounts.Checked, "inline", "none") & ";" & If(iniExists, "", " visibility:hidden;") & "' class='ezfpmediacount ezfp-image-count' id='" & id & "_cnt'>")
                    photoData.Append(formatMediaCount(sourcemedia, mediaTypes.movie))
                    photoData.Append("</span>")

                    ' The hover band holds the info icon and, when allowed, the show-all icon; the
                    ' mouse handlers show and hide it by its f<key>_div_band id.
                    photoData.Append("<div class='ezfp-btband' id='f" & key & "_div_band'>")

                    photoData.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='f" & key & "_div'>")

                    photoData.Append("<span title='show folder info, add tags' class='glyphicons glyphicons-info-sign cimg ezfp-folderinfo ezfp-options-icon-r'></span>")
                    ' The show-all icon appears only when showFolderShowAllIcon accepts the
                    ' folder's media count.
                    If showFolderShowAllIcon(sourcemedia) Then
                        photoData.Append("<span title='show all videos' id='showall_" & id & "' class='glyphicons glyphicons-search cimg ezfpshowall'></span>")
                    End If

                    photoData.Append("</span>")

                    photoData.Append("</div>")

                    ' The overlay is built by addHoverOverlay with "view " plus the stripped path
                    ' as its text.
                    photoData.Append(addHoverOverlay("view " & defaultVideoFolderThumb, False, ""))

                    photoData.Append("</div>")

                    photoData.Append("<br>")
                    ' The star background image uses the on or off class by favorite state. A
                    ' favorite's star is always shown; any other star stays hidden until hover,
                    ' and data-fav tells the handlers which case applies.
                    headerData.Append("<div id='" & id & "_div' style='height:" & mediaresizeheight & "px; width:" & mediaresizeWidth & "px; position:relative; display:inline-block;'>")
                    headerData.Append("<img id='f" & key & "_favback' class='ezfp-favfolderback ezfp-favfolder" & If(favorite, "on", "off") & "' src='../graphics/favorite-folder-selected.png'>")
                    If favorite Then
                        headerData.Append("<span class='ezfp-fav-on ezfp-fav ezfp-tgfav glyphicon glyphicon-star' title='remove from favorites' data-fav='1' id='f" & key & "_fav'></span>")
                    Else
                        headerData.Append("<span class='ezfp-fav-off ezfp-fav ezfp-tgfav glyphicon glyphicon-star' style='display:none;' title='add to favorites' data-fav='0' id='f" & key & "_fav'></span> ")
                    End If


                    ' The thumbnail markup is nested here. The three closing tags end the _div,
                    ' mediaitem-container-r and position wrapper; the outer tile stays open for
                    ' the name label and is closed after it.
                    headerData.Append(photoData.ToString)
                    headerData.Append("</div>")
                    headerData.Append("</div>")
                    headerData.Append("</div>")

                    'to improve page rendering remove the block and fast load the folder.
                    'the pageload function must handle adjusting the the folder thumbnail.
                    'there maybe performance issues with the pageload function so it will need to be optimized

                    headerData.Append("<div id=""" & id & "_fldr"" class=""ezfpfoldername " & If(Not isCategoryFolder, "ezfp-editable", "") & """ style=""width:" & mediaresizeWidth + 30 & "px;"" title=""" & defaultVideoFolderThumb & """ data-position=""" & recStart - 1 & """ data-root=""" & IIf(isRootFolder, "1", "0") & """ data-catnum=""" & ezfp_catnum & """>")
                    headerData.Append(stripDescriptors(displayFolder))
                    headerData.Append("</div>")
                    headerData.Append("</div>")

                    ' photoData is cleared so the next tile starts with an empty thumbnail buffer,
                    ' and recStart moves to the next record.
                    docData.Append(headerData.ToString)
                    photoData.Clear()
                    recStart += 1
                    If recStart > l_videoFolderInfo.totalFolders.Count Then
                        Exit For
                    End If
                Next
            End If

            ' On a full render, a "load next" area is added below the tiles unless this is the
            ' last page.
            If isvalidqry Then
                docData.Append("</div>")
                If Not loadmore And page <> totalPages And totalPages > 0 Then
                    doAddLoadingMoreDiv(docData)
                End If
            End If

            If Not loadmore Then

                ' An empty page gets only the menu, breadcrumb, filter, header and resize
                ' handlers, since there are no tiles to wire.
                If Not isvalidqry Then
                    docData.Append("<script type='text/javascript'>")

                    docData.Append("jQuery(document).ready(function($){ ")
                    docData.Append(" $('body').disableSelection();")
                    doAddVideoPageMenuClickEventHandlers(docData, True)
                    doAddVideoBreadCrumbListeners(docData, 2, True)
                    doAddMediaFilterListeners(docData, 3, True)
                    doAddHeaderMenuEvents(docData, True)
                    doAddResizeEvent(docData, False, True, True)
                    docData.Append("});")
                    docData.Append("</script>")
                Else
                    ' Closes maincontainer, which was opened only when folders exist.
                    docData.Append("</div>")
                    docData.Append("<script type='text/javascript'>")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        docData.Append("        function resizeMe(){ ")
                        docData.Append("         $('#maincontainer').getNiceScroll().resize();")
                        docData.Append("        } ")
                    End If
                    doAddResizeEvent(docData, True, True, True)
                    doAddEZFPLoadingIcon(docData, False)
                    ' Helpers look tiles up by their id plus "_td". updateFolderObjectById stores
                    ' the multi and root flags, marks the tile loaded, and reveals and fills its
                    ' count; ids not on the page are ignored.
                    docData.Append("function doesFolderIDExist(id) { ")
                    docData.Append(" return $('#' + id + '_td').length;")
                    docData.Append("} ")
                    docData.Append("function getFolderMulti(id) { ")
                    docData.Append(" if(doesFolderIDExist(id) > 0){ ")
                    docData.Append("      return parseInt($('#' + id + '_td').attr('data-multi'));")
                    docData.Append(" } else { ")
                    docData.Append("      return 0;")
                    docData.Append(" } ")
                    docData.Append("} ")
                    docData.Append("function updateFolderObjectById(id, ismultifolder, isrootfolder, fcount) { ")
                    docData.Append(" if(doesFolderIDExist(id) > 0){")
                    docData.Append("      $('#' + id + '_td').attr('data-multi', ismultifolder);")
                    docData.Append("      $('#' + id + '_td').attr('data-root', isrootfolder);")
                    docData.Append("      $('#' + id + '_td').attr('data-isloaded','1');")
                    docData.Append("      $('#' + id + '_cnt').css('visibility','visible');")
                    docData.Append("      $('#' + id + '_cnt').html(fcount);")
                    docData.Append(" }")
                    docData.Append("} ")
                    ' doLayoutComplete is Isotope's onLayout callback; with smooth scrolling it
                    ' resizes the NiceScroll bar after each layout.
                    docData.Append("function doLayoutComplete(){ ")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        docData.Append("  $('#maincontainer').getNiceScroll().resize();")
                    End If
                    docData.Append("}")

                    ' Tiles are laid out by Isotope on a 10px masonry grid; load-more batches are
                    ' appended to or reloaded into this same instance.
                    docData.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")


                    docData.Append("$(document).ready(function() { ")
                    docData.Append("doShowEZFPLoadingIcon();")
                    docData.Append(" $('body').disableSelection();")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        addNiceScrollParams(docData, "#maincontainer", True, False, False, -1, 10000, -1, "")
                    End If
                    ' All handlers are delegated from body, so tiles injected later by load-more
                    ' calls respond without being bound again.
                    docData.Append("$('body').on('mouseleave', 'div.hvitem', function(){ ")
                    docData.Append("  var ln = $(this).attr('data-ln');")
                    docData.Append("  var fid = $(this).attr('data-fid');")
                    docData.Append("  $('#f' + ln + '_div_band').css('display','none'); ")
                    docData.Append("  if($('#f' + ln + '_fav').attr('data-fav') == '0'){$('#f' + ln + '_fav').css('display','none');}")
                    docData.Append("  $('#' + $(this).attr('data-fid') + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
                    ' With folder counts turned off, hovering shows the count only while the
                    ' pointer is over the tile.
                    If Not frmSettings.chkShowVideoFolderCounts.Checked Then docData.Append("  $('#' + fid + '_cnt').css('display', 'none');  ")

                    docData.Append("}).on('mouseenter', 'div.hvitem', function(){ ")
                    docData.Append("  var ln = $(this).attr('data-ln');")
                    docData.Append("  var fid = $(this).attr('data-fid');")
                    docData.Append("  $('#f' + ln + '_div_band').css('display','inline'); ")
                    docData.Append("  if($('#f' + ln + '_fav').attr('data-fav') == '0'){$('#f' + ln + '_fav').css('display','inline');}")
                    docData.Append("  $('#' + $(this).attr('data-fid') + '_cnt').css('background', 'none');  ")
                    If Not frmSettings.chkShowVideoFolderCounts.Checked Then docData.Append("  $('#' + fid + '_cnt').css('display', 'inline');  ")
                    ' A right click records the tile id first. Folders get object context 1 and
                    ' are validated if not yet loaded; categories get context 0 and category
                    ' option 4. Both then call doVideoFolderOptions with mode 1.
                    docData.Append("}).on('contextmenu', 'div.hvitem', function(){ ")
                    docData.Append("  window.external.setCurrentVideoFolderID($(this).attr('data-fid')); ")
                    docData.Append("  var ezfpcatnum = $(this).attr('data-catnum'); ")
                    docData.Append("  if(ezfpcatnum == '0'){")
                    docData.Append("      window.external.doSetVideoObjectContext(1); ")
                    docData.Append("      if($(this).attr('data-isloaded') == '0'){")
                    docData.Append("          window.external.doValidateVideoFolder($(this).attr('data-fid'), $(this).attr('data-position'));")
                    docData.Append("      }")
                    docData.Append("  } else {")
                    docData.Append("      window.external.doSetVideoObjectContext(0); ")
                    docData.Append("      window.external.doVideoCategoryOptions(4, ezfpcatnum); ")
                    docData.Append("  }")
                    docData.Append("  window.external.doVideoFolderOptions($(this).attr('data-position'), 1, $(this).attr('data-multi'));")
                    ' A plain tile click validates an unloaded folder and then selects it by
                    ' position; the checkbox click selects with the second argument set to true.
                    docData.Append("}).on('click', 'div.hvitem', function(){ ")
                    docData.Append("      if($(this).attr('data-isloaded') == '0'){")
                    docData.Append("          window.external.doValidateVideoFolder($(this).attr('data-fid'), $(this).attr('data-position'));")
                    docData.Append("      }")
                    docData.Append("      window.external.doSelectVideoFolder($(this).attr('data-position')); ")
                    docData.Append(addSelectionCheckboxClickEvent("      window.external.doSelectVideoFolder($(this).parents('div.hvitem').last().attr('data-position'), true);"))
                    ' Clicking the image or overlay without Ctrl or Shift validates, selects and
                    ' opens a folder, passing its page so the host knows where it came from; a
                    ' category tile opens category option 3.
                    docData.Append("}).on('click', 'img.ezfp-imgfolder, span.ezfp-hover-overlay', function(e){ ")
                    docData.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
                    docData.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    docData.Append("  if(ezfpcatnum == '0'){")
                    docData.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    docData.Append("          window.external.doValidateVideoFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    docData.Append("      }")
                    docData.Append("      window.external.doSelectVideoFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    docData.Append("      if (!e.ctrlKey && !e.shiftKey){ ")
                    docData.Append("          window.external.doNavigateVideoFolder($(this).parents('div.hvitem').last().attr('data-position'), $(this).parents('div.hvitem').last().attr('data-multi'), $(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-root'), $(this).parents('div.hvitem').last().attr('data-page'));")
                    docData.Append("      } ")
                    docData.Append("  } else {")
                    docData.Append("      if (e.ctrlKey || e.shiftKey){ ")
                    docData.Append("          window.external.doSelectVideoFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    docData.Append("      } else { ")
                    docData.Append("          window.external.doVideoCategoryOptions(3, ezfpcatnum); ")
                    docData.Append("      } ")
                    docData.Append("  }")
                    docData.Append("  } ")
                    ' The star toggles folder favorites after selecting the folder through
                    ' doVideoFolderOptions mode 1; category stars go to doToggleCategoryFavorites.
                    docData.Append("}).on('click', 'span.ezfp-tgfav', function(e){ ")
                    docData.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
                    docData.Append("      var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    docData.Append("      if(ezfpcatnum == '0'){")
                    docData.Append("          if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    docData.Append("              window.external.doValidateVideoFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    docData.Append("          }")
                    docData.Append("          window.external.doVideoFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 1, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    docData.Append("          window.external.doToggleFolderFavorites();")
                    docData.Append("      } else {")
                    docData.Append("          window.external.doToggleCategoryFavorites(ezfpcatnum);")
                    docData.Append("      }")
                    docData.Append("  } ")
                    ' The info icon selects the tile, then opens folder option 2 or category
                    ' option 1.
                    docData.Append("}).on('click', '.ezfp-folderinfo', function(){ ")
                    docData.Append("  window.external.doSelectVideoFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    docData.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    docData.Append("  if(ezfpcatnum == '0'){")
                    docData.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    docData.Append("          window.external.doValidateVideoFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    docData.Append("      }")
                    docData.Append("      window.external.doVideoFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 2, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    docData.Append("  } else {")
                    docData.Append("      window.external.doVideoCategoryOptions(1, ezfpcatnum); ")
                    docData.Append("  }")
                    ' The show-all icon opens folder option 13 or category option 5.
                    docData.Append("}).on('click', '.ezfpshowall', function(){ ")
                    docData.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    docData.Append("  if(ezfpcatnum == '0'){")
                    docData.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    docData.Append("          window.external.doValidateVideoFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    docData.Append("      }")
                    docData.Append("      window.external.doVideoFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 13, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    docData.Append("  } else {")
                    docData.Append("      window.external.doVideoCategoryOptions(5, ezfpcatnum); ")
                    docData.Append("  }")
                    ' The load areas request the next or previous page stored in ezfp_next_page
                    ' and ezfp_prev_page; type 1 means next and 2 means previous.
                    docData.Append("}).on('click', 'div.ezfp-loadnext', function(){ ")
                    docData.Append("    doShowEZFPLoading(1, ezfp_next_page); ")
                    docData.Append("}).on('click', 'div.ezfp-loadprev', function(){ ")
                    docData.Append("    doShowEZFPLoading(2, ezfp_prev_page); ")
                    docData.Append("}); ")
                    ' Selection, inline name editing, page menus and page links are wired here;
                    ' the dynamic previous handler loads a page in place and the next handler
                    ' scrolls to the bottom.
                    doAddSelectable(docData, mediaTypes.videofolder, True)
                    doAddEditableFieldEvents(docData, mediaTypes.folder, True)
                    doAddVideoPageMenuClickEventHandlers(docData, True)
                    doAddPageNavClickEventHandlers(docData, "window.external.doNavigateVideoFolderPage($(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(docData, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(docData, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)

                    doAddHeaderMenuEvents(docData, True)
                    doAddPageNavEvents(docData, True)
                    doAddMediaFilterListeners(docData, 3, True)
                    doAddVideoBreadCrumbListeners(docData, 2, True)
                    docData.Append("});")

                    docData.Append("</script>")
                End If
            End If
            ' navigateback is cleared for both full renders and load-more calls.
            module2.currentvnavData.navigateback = False
            If Not loadmore Then
                docData.Append("</BODY></HTML>")
                ' The visible browser is masked for the transition; a previous page of 1 gives
                ' direction 0, 2 gives 1, and anything else gives -1.
                doMaskDisplayForNavigate(If(WebBrowser3.Visible, WebBrowser3, WebBrowser1), pnlVideoWeb, Me, swipeVideoWeb, If(iLastVideoPage = 1, 0, If(iLastVideoPage = 2, 1, -1)))
                WebBrowser3.Visible = False
                ' The page goes through a temp file and navigation. The loop pumps events until
                ' bWebWait is cleared or elapsedTime() passes 4, then continues either way.
                QuickWriteFile(LocalAppDataTempFolder & "\videolibrary.htm", docData.ToString, False, False)
                elapsedTimerInit()
                bWebWait = True
                wNav(LocalAppDataTempFolder & "\videolibrary.htm")
                While bWebWait
                    If elapsedTime() > 4 Then Exit While
                    DoEvents(False)
                End While
                Me.Refresh()
                doToggleShowingScenesPanel(True)  'add scene info.  script empty panel if needed

                ' Highlights the folder selected last, now that the page is loaded.
                doHighlightLastSelectedVideoFolder()
            Else
                ' For a load-more call, EscapeHTML is applied to the batch markup before it is
                ' placed inside a single-quoted JavaScript string.
                mainheader = docData.ToString
                mainheader = EscapeHTML(mainheader)
                execJSScript(WebBrowser1, "moreType='F';", False)
                ' Appending moves ezfp_next_page and the next-page button on by one (0 when none
                ' is left) and adds the items to the Isotope layout.
                Select Case loadmoreType
                    Case 1
                        execJSScript(WebBrowser1, "ezfp_next_page=" & IIf(page + 1 <= totalPages, page + 1, 0) & ";", False)
                        If page + 1 <= totalPages Then
                            execJSScript(WebBrowser1, "$('#ezfppagenavnext').attr('data-page', '" & page + 1 & "');", False)
                        End If
                        execJSScript(WebBrowser1, "var $newItems = $('" & mainheader & "'); $('#container').append($newItems).isotope( 'appended', $newItems);", False)
                    ' Prepending moves ezfp_prev_page back by one. Isotope must reload its items
                    ' and re-sort by original order, or the new tiles would not be placed ahead of
                    ' the old ones.
                    Case 2
                        execJSScript(WebBrowser1, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)
                        If page - 1 > 0 Then
                            execJSScript(WebBrowser1, "$('#ezfppagenavprev').attr('data-page', '" & page - 1 & "');", False)
                        End If
                        execJSScript(WebBrowser1, "var $newItems = $('" & mainheader & "'); $('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)
                End Select
                ' The active highlight moves from every page link to the link for the page just
                ' loaded.
                execJSScript(WebBrowser1, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)

                execJSScript(WebBrowser1, "$('#pagenav" & page & "').addClass('ezfp_pagenavactive');", False)

                DoEvents(False)
                docData.Clear()
                'update next prev page
                Select Case loadmoreType
                    ' The next or previous loading area is updated, and the loading icon is shown
                    ' again only if more pages exist in that direction.
                    Case 1
                        doUpdateLoadingNextDiv(WebBrowser1, page, totalPages)
                        If page < totalPages Then
                            execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
                        End If
                    Case 2
                        doUpdateLoadingPrevDiv(WebBrowser1, page, totalPages)
                        If page > 1 Then
                            execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
                        End If
                End Select
                ' ezfp_loadingmore goes back to 0, the value the page started with.
                execJSScript(WebBrowser1, "ezfp_loadingmore = 0;", False)
                If frmSettings.chkSmoothScrolling.Checked Then
                    execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().resize();", False)
                End If
                ' After a prepend, the last tile added (just above the earlier content) is
                ' scrolled into view if it is not visible.
                Select Case loadmoreType
                    Case 1

                    Case 2
                        If key.Trim.Length > 0 Then
                            key = key & "_td"
                            execJSScript(WebBrowser1, "var pElement = document.getElementById(""" & key & "_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#" & key & "_td', 100);}  }", False)
                        End If
                End Select
                ' Next and previous page buttons are removed as page and totalPages require.
                doRemoveNextPrevPageButtons(page, totalPages, WebBrowser1)
            End If
            ' Restarts the folder video count worker stopped at the start, now that the tiles
            ' exist.
            doStartFolderVideoCountBackgroundProcess()
        Else
            'if there are 0 or totalPages = 0 the assume no video folders exists and go to the videos page to perform a blank search.
            'display blank search results
            doMovieNavigate(33, "")
        End If

        ' Clears the wait status shown during the build, on every path including the blank-search
        ' branch.
        docData = Nothing
        Me.Refresh()
        displayStatus("", False, -1, False)
    End Sub
#End Region

End Class
