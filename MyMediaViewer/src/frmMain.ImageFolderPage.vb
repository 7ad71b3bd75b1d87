' Builds the image-folder gallery for the main form as HTML and shows it in the embedded browser.
' A full load writes a complete page to a temp file and navigates to it; a load-more call renders
' one batch of tiles and injects it into the page already showing. The single routine resets
' search, filter and background state, works out paging over the shared
' l_pictureFolderInfo.totalFolders list, and sorts that list on a full load. It then renders one
' tile per folder or category entry and emits jQuery handlers that route user actions back to the
' host through window.external. Static locals carry the last category, page and page count between
' calls, so a load-more call depends on an earlier full load having set them.
Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports MadMilkman.Ini
Imports System.IO
Imports System.Security
Imports System.Collections.Generic
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports WMPLib
Imports Ionic.Zip
Imports SharpCompress
Imports HtmlAgilityPack
Imports System.Drawing.Drawing2D
Imports MediaInfoNET
Imports System.Management
Imports MetadataExtractor
Imports System.Xml.Serialization
Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Image Folders"
    ''' <summary>
    ''' Renders one page of entries from l_pictureFolderInfo.totalFolders. With loadmore False it
    ''' builds and navigates to a whole page. With loadmore True it renders only the tiles for the
    ''' given page and injects them: loadmoreType 1 appends them after the existing tiles and 2
    ''' prepends them. An empty category or a page of 0 falls back to the values remembered from the
    ''' previous call.
    ''' </summary>
    Public Sub doGenerateImageFolderPage(ByVal category As String, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal loadmoreType As Integer = 0)


        Dim galleryHTML As New StringBuilder
        Dim imageDataStringBuilder As New StringBuilder
        Dim imageDataStringBuilder4Image As New StringBuilder
        Dim hasImageFolderFavorites As Boolean = False
        Dim multifoldername As String
        Dim thumbnail As String
        Dim isRootFolder As Boolean
        Dim updateDBFolderName As String = ""
        Dim itemsperpage As Integer
        Dim i As Integer
        Dim y As Integer
        Dim z As String
        Dim x As Integer
        ' These statics survive between calls. The last category and page let a caller pass an
        ' empty category or page 0 to redisplay the same view. pages and zpages from a full load
        ' are reused by later load-more calls, which skip the page count.
        Static g_lastPicturePageLoaded As String = ""
        Static g_lastPicturePageLoadPageNumber As Integer
        Static pages As Integer
        Static zpages As Integer

        Dim foldername As String = ""
        Dim folder As String
        Dim hasrootfolders As Boolean
        Dim isFavorite As Boolean
        Dim imageFolderID As String
        Dim isImageFolderSelected As Boolean
        Dim hasFolders As Boolean

        Dim thumbw As Integer
        Dim thumbh As Integer
        Dim w As Integer
        Dim h As Integer
        Dim clipTop As Integer
        Dim clipRight As Integer
        Dim clipBottom As Integer
        Dim clipLeft As Integer
        Dim offsetTop As Integer
        Dim offsetLeft As Integer
        Dim isThemedFolder As Boolean
        Dim themeFolder As String = ""
        Dim imageFolderListItemID As Integer
        Dim isQuickAccessFolder As Boolean
        Dim displayname As String
        Dim hasImageCategoryFavorites As Boolean
        Dim categoryID As Integer
        Dim uselargeimages As Boolean
        Dim isSubFolderLoaded As Boolean
        Dim imgFolder As String
        Dim ez_folder_text As String


        galleryHTML.Clear()
        imageDataStringBuilder.Clear()
        imageDataStringBuilder4Image.Clear()
        isImageBlankPage = False
        ' The picture table from a previous image view is dropped, so the folder page starts
        ' without it.
        If Not IsNothing(tblPictures) Then
            tblPictures = Nothing
        End If

        ' Global viewing, selection and filter state is reset and the visible item list is
        ' cleared, so nothing from an earlier image, search or duplicate view carries into the
        ' folder page.
        gIsSelectAllMediaInFoldersEvent = False
        bShowAllImagesInFolders = False
        g_bypassKeyboardShortcuts = False
        g_VisibleMediaItems.clearImageItems()
        clearSearchFilters(True, False, False, False, False, False)
        doClearImageFilters(0, True)
        ' Background image, content and count work is stopped before the shared folder list and
        ' the page are rebuilt. The folder count process is restarted near the end, once the new
        ' tiles exist.
        doStopImageBackgroundProcess()
        doCancelContentAsyncProcess()
        bNoSearchPrompt = False
        bFindImgDuplicates = False
        savePlaylistItems(False, True)
        g_PictureSavedSearch = ""
        bViewingImageFavorites = False
        If frmTagImage.Visible Then
            frmTagImage.Close()
        End If
        doStopCategoryImageCountBackgroundProcess()
        doStopFolderImageCountBackgroundProcess()
        doStopImageTagCountBackgroundProcess()

        ' Any %20 in the category becomes a space. Appending "" turns a Nothing result into an
        ' empty string, so the Trim below cannot fail on it.
        category = Replace(category, "%20", " ") & ""

        ' Fallback chain: an empty category reuses the last loaded one, and page 0 reuses the last
        ' page. If that is also 0, as on the first call, page 1 is used.
        If category.Trim.Length = 0 Then
            category = g_lastPicturePageLoaded
        End If
        If page = 0 Then
            page = g_lastPicturePageLoadPageNumber
        End If
        If page = 0 Then
            page = 1
        End If

        ' These are stored before the clamp to the page count further down, so the remembered page
        ' can be larger than the number of pages the list now has.
        g_lastPicturePageLoaded = category
        g_lastPicturePageLoadPageNumber = page

        ' gCategory keeps its earlier value when both the argument and the remembered category are
        ' empty.
        If category <> "" Then
            gCategory = category
        End If
        gFolder = "HASFOLDERS"
        multiFolderShowAllImages = False
        gPicture = ""

        Call doToggleWebpageDisplaySettings(pageDisplaySettingsKey.image_folders)
        ' Items per page comes from the image-folder display settings and defaults to 100 when
        ' unset. The favorites and quick-access branches below override it so that everything
        ' shows on one page.
        Dim displaySettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_folders)
        If IsNothing(displaySettings.isoThumbsPerPage) Then
            displaySettings.isoThumbsPerPage = 100
        End If
        itemsperpage = displaySettings.isoThumbsPerPage
        ' The previous page kind is kept in iLastImagePage. The display mask at the end uses it to
        ' tell whether the view is coming from folders, from images, or from elsewhere.
        iLastImagePage = iImagePage
        iImagePage = IMAGE_PAGE_FOLDERS
        g_ImageObjectContext = 1
        ' Right clicks in the browser open the categories and folders popup while this page is
        ' shown.
        WebBrowser2.ContextMenuStrip = PopupMenuCategoriesFolders
        brefreshPicsPage = True

        Call updateStatusStrip(1, False, "")
        filterpics = ""
        totalPictureCount = 0
        currentPictureID = 0
        g_QuickImagefilter = ""
        currentFolderName = ""
        g_SlideshowPics.Clear()
        ' Guards against negative page numbers, which the zero checks above do not catch.
        If page <= 0 Then
            page = 1
        End If

        i = 0

        ' The please-wait status stays up for the whole render and is cleared as the last step.
        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

        ' Favorite folders and quick access always fit on one page. Items per page equals the
        ' entry count, the start index x is 1, and zpages holds the entry count shown in the
        ' header, not a number of pages.
        If currentinavData.favoritefolders = True Then
            bViewingImageQuickAccessFolders = False
            bViewingImageFavoriteFolders = True
            pages = 1
            itemsperpage = (l_pictureFolderInfo.totalFolders.Count)
            x = 1
            zpages = l_pictureFolderInfo.totalFolders.Count
        ElseIf currentinavData.quickaccess = True Then
            bViewingImageFavoriteFolders = False
            bViewingImageQuickAccessFolders = True
            pages = 1
            itemsperpage = (l_pictureFolderInfo.totalFolders.Count)
            x = 1
            zpages = l_pictureFolderInfo.totalFolders.Count
        Else
            bViewingImageFavoriteFolders = False
            bViewingImageQuickAccessFolders = False
            ' The page count is only recomputed on full loads. Load-more calls reuse the static
            ' pages value left by the previous full load.
            If loadmore = False Then
                pages = 0
                zpages = 0
                zpages = l_pictureFolderInfo.totalFolders.Count
                ' Counts pages as the ceiling of entries divided by itemsperpage: i rolls over to
                ' 0 each time it reaches itemsperpage, and a leftover adds one more page. Example:
                ' 250 entries at 100 per page give two rollovers and a remainder of 50, so pages =
                ' 3.
                For y = 1 To l_pictureFolderInfo.totalFolders.Count
                    i += 1
                    If i = itemsperpage Then
                        pages += 1
                        i = 0
                    End If
                Next
                If i > 0 Then
                    pages += 1
                End If
            End If
            ' Clamps page to the last page. With an empty list pages is 0, so page becomes 0 and x
            ' keeps its default of 0; no tiles are rendered then because hasFolders is False.
            If page > pages Then
                page = pages
            End If
            If pages <> 0 Then
                ' x is the 1-based list index of the first entry on the page. Example: page 3 at
                ' 100 per page gives x = (3 - 1) * 100 + 1 = 201, which is list index 200.
                If page > 1 Then
                    x = ((page - 1) * itemsperpage) + 1
                Else
                    x = 1
                End If
            End If
        End If

        ' Sorting reorders the shared list in place, and only on full loads. Load-more pages are
        ' therefore sliced from the same order the first page was cut from.
        If loadmore = False Then
            If l_pictureFolderInfo.totalFolders.Count > 0 Then

                ' For path and date sorts, entries ending in EZFP_CATEGORY are pulled out first.
                ' Using the string as the collection key drops duplicates, and the entries are
                ' re-added ahead of the sorted folders so they lead the list. The loop runs over a
                ' ToList copy because Remove changes the underlying list.
                Dim multiFolderCollection As New Microsoft.VisualBasic.Collection
                Select Case g_imagefoldersort.key.ToLower()
                    Case "path", "date"
                        For Each folder In l_pictureFolderInfo.totalFolders.ToList
                            If folder.EndsWith(EZFP_CATEGORY) Then
                                If Not multiFolderCollection.Contains(folder) Then
                                    multiFolderCollection.Add(folder, folder)
                                End If
                                l_pictureFolderInfo.totalFolders.Remove(folder)
                            End If
                        Next
                End Select

                ' Sort keys other than path, name and date leave the list in its current order.
                Select Case g_imagefoldersort.key.ToLower
                    Case "path", "name"
                        ' The dictionary maps a unique sort key to the string to be put back into
                        ' the list. The keys are sorted, then walked forward or backward according
                        ' to g_imagefoldersort.asc.
                        Dim garrMediaFolders As New Dictionary(Of String, String)
                        Dim garrsortedMediaFolders As List(Of String)

                        Select Case g_imagefoldersort.key.ToLower
                            Case "path"
                                ' Path sort keys each entry by its own string. A repeated string
                                ' gets the counter appended until the key is unused, so a second
                                ' "C:\Pics" becomes "C:\Pics1". The suffixed string is stored as
                                ' both key and value.
                                For Each ln In l_pictureFolderInfo.totalFolders
                                    i = 0
                                    While garrMediaFolders.ContainsKey(ln)
                                        i += 1
                                        ln &= i
                                    End While
                                    garrMediaFolders.Add(ln, ln)
                                Next
                            ' Name sort does not pull category entries out, so they are sorted
                            ' among the folders by their own string. Real folders are keyed by a
                            ' display name and map back to their original path.
                            Case "name"
                                For Each folder In l_pictureFolderInfo.totalFolders
                                    updateDBFolderName = folder
                                    If Not updateDBFolderName.EndsWith(EZFP_CATEGORY) Then
                                        If currentinavData.favoritefolders Or currentinavData.quickaccess Then
                                            doGetRootImageFoldersFromPath(folder)
                                        End If
                                        ' The display name comes from the root folder list. When
                                        ' it is blank or only backslashes, the path itself is
                                        ' used. It is then reduced to its folder part, and one
                                        ' leading and one trailing backslash are trimmed.
                                        updateDBFolderName = getDisplayNameFromRootFolders(l_pictureFolderInfo.totalRootFolders, folder)
                                        If updateDBFolderName.Replace("\", "").Trim.Length = 0 Then updateDBFolderName = folder
                                        updateDBFolderName = getFolderFromPath(updateDBFolderName)
                                        If updateDBFolderName.StartsWith("\") Then updateDBFolderName = updateDBFolderName.Substring(1)
                                        If updateDBFolderName.EndsWith("\") Then updateDBFolderName = updateDBFolderName.Substring(0, updateDBFolderName.Length - 1)
                                        ' Equal display names from different paths get a counter
                                        ' appended, so two folders both shown as "Holiday" sort as
                                        ' "Holiday" and "Holiday1" and neither is lost from the
                                        ' dictionary.
                                        i = 0
                                        While garrMediaFolders.ContainsKey(updateDBFolderName)
                                            i += 1
                                            updateDBFolderName &= i
                                        End While
                                    End If
                                    garrMediaFolders.Add(updateDBFolderName, folder)
                                Next
                        End Select

                        ' The list is rebuilt with category entries first, which is empty for the
                        ' name sort, followed by the folders in key order or reverse key order.
                        l_pictureFolderInfo.totalFolders.Clear()
                        If Not IsNothing(multiFolderCollection) Then
                            For Each m In multiFolderCollection
                                l_pictureFolderInfo.totalFolders.Add(m)
                            Next
                        End If

                        ' The keys are sorted with the default string comparison. A descending
                        ' order is produced by walking the ascending list from its end rather than
                        ' sorting twice.
                        garrsortedMediaFolders = garrMediaFolders.Keys.ToList
                        garrsortedMediaFolders.Sort()
                        If g_imagefoldersort.asc Then
                            For Each foldername In garrsortedMediaFolders
                                l_pictureFolderInfo.totalFolders.Add(garrMediaFolders(foldername))
                            Next
                        Else
                            For i = (garrsortedMediaFolders.Count - 1) To 0 Step -1
                                l_pictureFolderInfo.totalFolders.Add(garrMediaFolders(garrsortedMediaFolders(i)))
                            Next
                        End If

                    Case "date"

                        ' Date sort sizes the array to the entries left after category entries
                        ' were pulled out, and reads each folder's creation time from the file
                        ' system. EZFP_MULTI_FOLDER and EZFP_ROOT_FOLDER markers are stripped
                        ' before the lookup, and it is the stripped path that goes back into the
                        ' list.
                        Dim fileInfoList(l_pictureFolderInfo.totalFolders.Count - 1) As ezfpFolderInfo
                        y = 0
                        For Each foldername In l_pictureFolderInfo.totalFolders
                            foldername = foldername.ToString.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                            Dim fileInfo As New ezfpFolderInfo
                            fileInfo.folder = foldername
                            fileInfo.createdate = System.IO.Directory.GetCreationTime(foldername)
                            fileInfoList(y) = fileInfo
                            y += 1
                        Next
                        ' Sorts ascending by creation time; the descending case walks the array
                        ' backward. Array.Sort is not stable, so folders with equal creation times
                        ' can come out in either order.
                        Array.Sort(fileInfoList, Function(d1, d2) d1.createdate.CompareTo(d2.createdate))
                        l_pictureFolderInfo.totalFolders.Clear()
                        If Not IsNothing(multiFolderCollection) Then
                            For Each m In multiFolderCollection
                                l_pictureFolderInfo.totalFolders.Add(m)
                            Next
                        End If
                        If g_imagefoldersort.asc Then
                            For Each sortedFolderInfo As ezfpFolderInfo In fileInfoList
                                l_pictureFolderInfo.totalFolders.Add(sortedFolderInfo.folder)
                            Next
                        Else
                            For i = (fileInfoList.Length - 1) To 0 Step -1
                                l_pictureFolderInfo.totalFolders.Add(fileInfoList(i).folder)
                            Next
                        End If
                End Select
            End If
        End If

        ' hasFolders reflects the list after sorting, including any category entries that were put
        ' back at its head.
        y = 0
        i = 0
        hasFolders = l_pictureFolderInfo.totalFolders.Count > 0
        ' load imagefolder content
        If pages > 0 Or g_ezfp_imagefolder_filters.hasFilters Then
            Dim headerTitle As String
            Dim headerPath As String
            ' The head, scripts, header bar and the opening of the containers are emitted only on
            ' a full load. Load-more calls produce tile markup only.
            If Not loadmore Then
                If frmMediaInfo.Visible Then frmMediaInfo.Close()

                galleryHTML.Append(doGenerateHeaderStyleAndScripts("", True, page, False, False, True, "", False, False, "", True, "maincontainer", False, 2, False, 1, False, False, False, False, True, frmSettings.chkPicContScroll.Checked, False, True, False, False, False, False, True, False, True, False))
                ' These page-level script variables drive the load-next and load-previous
                ' handlers, where 0 means there is no such page. Example: page 2 of 3 gives
                ' ezfp_prev_page=1 and ezfp_next_page=3, and page 3 of 3 gives ezfp_next_page=0.
                galleryHTML.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1; moreType='F'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf((page + 1) <= pages, page + 1, 0) & "; ")
                galleryHTML.Append("var ezfp_top_page = true; ")
                galleryHTML.Append("var ezfp_loadingmore = 0; ")
                galleryHTML.Append("</script>")
                galleryHTML.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")
                ' With no entries, the page gets the no-media styles and body in place of the
                ' normal gallery body.
                If Not hasFolders Then
                    doAddNoMediaFoundCSS(galleryHTML)
                End If
                galleryHTML.Append("</head>")
                If hasFolders Then
                    galleryHTML.Append("<BODY class=""ezfp-body-main"">")
                Else
                    doAddNoMediaFoundBody(galleryHTML)
                End If
                galleryHTML.Append(doAddScrollToTopSpan())
                doAddDisplayOptionsPanel(galleryHTML, 4, -1, True, True, False)

                headerTitle = ""
                headerPath = ""
                ' The header title is a fixed string for favorites and quick access. Otherwise it
                ' is the display name of the last breadcrumb entry in imgnavigationObj, which must
                ' not be empty here; the path falls back to the title when blank.
                If currentinavData.favoritefolders Then
                    headerTitle = EZFP_FAVORITE_FOLDERS_STRING
                ElseIf currentinavData.quickaccess Then
                    headerTitle = EZFP_QUICKACCESS_FOLDERS_STRING
                Else
                    headerTitle = imgnavigationObj(imgnavigationObj.Count - 1).displayname
                    headerPath = imgnavigationObj(imgnavigationObj.Count - 1).fpath
                End If
                If headerPath.Trim.Length = 0 Then headerPath = headerTitle

                doGenerateImageHeader(galleryHTML, False, category, headerTitle, "", "", False, False, False, 2, False)

                doAddDropTargetComponents(galleryHTML, mediaTypes.picture)

                y = 0
                z = ""

                galleryHTML.Append("<div class='headerpagediv'>")
                galleryHTML.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                galleryHTML.Append("<td width='25%'>")
                ' The extra positioned wrappers are emitted only when IEVersion >= 9. The closing
                ' tags below are guarded by the same test, so the markup stays balanced.
                If IEVersion >= 9 Then
                    galleryHTML.Append("<div style='position:relative;'>")
                    galleryHTML.Append("<div class='ezfpleftheader'>")
                End If

                galleryHTML.Append("<span class='ezfpheadertitle'>")
                buildNavigationBreadCrumbs(galleryHTML, 1)
                doSetApplicationTitle(galleryHTML, headerTitle, False, headerPath, 0)
                galleryHTML.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                ' With a filter active, the count reads as zpages "of" the original unfiltered
                ' count; without one, only zpages is shown. The selected-folder count is appended
                ' before the closing parenthesis.
                If g_ezfp_imagefolder_filters.hasFilters Then
                    galleryHTML.Append(" (" & Format(zpages, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_imagefolder_filters.originalCount, mediaTypes.imagefolder))
                Else
                    galleryHTML.Append(" (" & doGetMediaCountDisplayString(zpages, mediaTypes.imagefolder))
                End If
                galleryHTML.Append(getSelectedMediaDisplayCount(g_selectedImageFolders.Count, False))
                doUpdateSelectedMediaDisplay(mediaTypes.imagefolder, True)
                galleryHTML.Append(")")
                galleryHTML.Append("</span>")
                galleryHTML.Append("</span>")
                If IEVersion >= 9 Then
                    galleryHTML.Append("</div>")
                    galleryHTML.Append("</div>")
                End If
                galleryHTML.Append("</td>")
                galleryHTML.Append("<td width='50%' class='cell-center'>")
                ' Page links and the goto link appear only in the normal folder view, since
                ' favorites and quick access are always a single page. Goto is offered only when
                ' there is more than one page.
                If Not currentinavData.favoritefolders And Not currentinavData.quickaccess Then
                    doBuildPageNavigation(galleryHTML, page, pages, 1)
                    If pages > 1 Then galleryHTML.Append(" <a style='margin-left:15px;' title='Goto page' href='' onclick='window.external.doGotoImagePage(" & page & ", " & pages & ", 2)' class='ezfp_pagenav'>goto</a>")
                End If

                ' The clear-selection icon is visible only when folders are selected. The
                ' slideshow link's left margin drops to 0px in that case, so the spacing after the
                ' header count stays the same.
                galleryHTML.Append(" <span style='margin-left:15px; font-weight:bold; display:" & IIf(g_selectedImageFolders.Count > 0, "inline", "none") & ";' id='ezfp-selected-folders' title='clear selected folders' onclick='window.external.doImageFolderOptions(-1, 6, 0)' class='ezfp_pagenav'><span class = 'glyphicon glyphicon-remove'></span></span>")
                galleryHTML.Append(" <span style='margin-left:" & IIf(g_selectedImageFolders.Count > 0, "0px", "15px") & ";' id='ezfp-slideshow-folders' title='" & getSelectedMediaTooltip(mediaTypes.imagefolder, 0) & "' onclick='window.external.doRaiseSlideshowEvent(2);' class='ezfp_pagenav'>slideshow</span>")
                galleryHTML.Append(" <a id='ezfp-showall-images' style='margin-left:15px;' href='' onclick='window.external.doShowAllImagesInFolders()' class='ezfp_pagenav' title='" & getSelectedMediaTooltip(mediaTypes.imagefolder, 1) & "'>show images</a>")
                ' The filter button here and the filter panel below are both left out of the
                ' quick-access view.
                If Not gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then

                    doAddMediaFilterButton(galleryHTML, 2)
                End If
                galleryHTML.Append("</td>")
                galleryHTML.Append("<td width='25%'>")
                galleryHTML.Append("</td>")
                galleryHTML.Append("</tr></table>")
                galleryHTML.Append("</div>")
                If Not gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                    doAddImageFolderFilterPanel(galleryHTML)
                End If

                ' maincontainer is the scroll area, and #container is the isotope grid that holds
                ' the tiles; load-more calls later append to or prepend to it. The top loading div
                ' is added only past page 1 with continuous scrolling on, so earlier pages can be
                ' loaded into the same grid.
                If hasFolders Then
                    galleryHTML.Append("<div class='maincontainer' id='maincontainer'>")
                    galleryHTML.Append("<span id='top'></span>")
                    If page > 1 AndAlso frmSettings.chkPicContScroll.Checked Then
                        doAddLoadingMoreTopDiv(galleryHTML)
                    End If
                    galleryHTML.Append("<div id='container'>")
                Else
                    Dim noFoldersFoundText As String = "No folders found"
                    doAddNoMediaFoundDiv(galleryHTML, noFoldersFoundText)
                End If
            End If
            ' On full loads and on prepends, g_CurrentImageFolderPosition is set to the 0-based
            ' index of the first rendered entry, since that entry is now at the top. Appends leave
            ' it pointing at the earlier first entry. With an empty list x is 0, giving -1.
            If Not loadmore Or loadmoreType = 2 Then
                g_CurrentImageFolderPosition = x - 1
            End If
            i = 0
            If hasFolders Then
                ' Renders up to itemsperpage tiles starting at list index x - 1. x advances with
                ' each tile, so the data-position values are global list indices rather than
                ' positions within the page.
                For i = 1 To itemsperpage
                    imageDataStringBuilder.Clear()
                    folder = l_pictureFolderInfo.totalFolders(x - 1)
                    ' Per-tile state is reset because these variables are shared across loop
                    ' passes and the lookups below only set some of them.
                    isRootFolder = False
                    hasrootfolders = False
                    isSubFolderLoaded = False
                    imgFolder = ""
                    ez_folder_text = ""
                    hasImageCategoryFavorites = False
                    imageFolderListItemID = 0
                    isThemedFolder = False
                    isQuickAccessFolder = False
                    displayname = stripDescriptors(folder)
                    themeFolder = ""
                    ' Entries ending in EZFP_CATEGORY are treated as categories only in the
                    ' favorites view (themed) and the quick-access view. In every other view, each
                    ' entry goes through the folder path.
                    If gCategory.Equals(EZFP_FAVORITE_FOLDERS) Then
                        If folder.EndsWith(EZFP_CATEGORY) Then
                            isThemedFolder = True
                        End If
                    ElseIf gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        If folder.EndsWith(EZFP_CATEGORY) Then
                            isQuickAccessFolder = True
                        End If
                    End If

                    If isThemedFolder Or isQuickAccessFolder Then
                        ' Scans the category folder cache for the key that, with EZFP_CATEGORY
                        ' appended, equals this entry. imageFolderListItemID counts the scanned
                        ' entries, so on a match it holds the 1-based position that becomes
                        ' data-catnum. themeFolder takes the key with stripCharacters applied, for
                        ' use in element ids.
                        For Each galleryCategoryfolder As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                            imageFolderListItemID += 1
                            themeFolder = galleryCategoryfolder.Key
                            If folder.Equals(themeFolder & EZFP_CATEGORY) Then
                                imgFolder = EZFP_CATEGORY & stripCharacters(themeFolder)
                                doGetImageCategoryStats(ez_folder_text, hasrootfolders, imgFolder, imageFolderListItemID, galleryCategoryfolder.Value, False)
                                themeFolder = stripCharacters(galleryCategoryfolder.Key)
                                imageFolderID = themeFolder & "_td"
                                Exit For
                            End If
                        Next
                        ' Category tiles are marked loaded straight away, so the page never asks
                        ' the host to validate them.
                        isSubFolderLoaded = True
                    Else

                        ' For ordinary folders, the stats call fills in the ids, count text, root
                        ' and multi flags and thumbnail values through its arguments. Its result
                        ' sets data-isloaded and whether the count badge is visible; an unloaded
                        ' tile triggers doValidateImageFolder on its first interaction.
                        isSubFolderLoaded = doGetFolderStatsForImages(folder, themeFolder, imgFolder, ez_folder_text, imageFolderID, isRootFolder, hasrootfolders, hasImageFolderFavorites, thumbnail, multifoldername, category, hasImageCategoryFavorites, EZFP_FOLDER_THUMB, False, False, False)

                    End If

                    ' A folder is a favorite when it is listed directly. A quick-access category
                    ' is also a favorite when its display name plus EZFP_CATEGORY is listed.
                    isFavorite = favoriteImageFolders.Contains(folder) Or (isQuickAccessFolder And favoriteImageFolders.Contains(displayname & EZFP_CATEGORY))
                    ' Selection entries for folders with root folders carry the EZFP_MULTI_FOLDER
                    ' prefix, so the prefix is added to the lookup when hasrootfolders is set.
                    isImageFolderSelected = g_selectedImageFolders.Contains(IIf(hasrootfolders, EZFP_MULTI_FOLDER, "") & l_pictureFolderInfo.totalFolders(x - 1))

                    ' The outer tile's data attributes drive the script. data-position is the list
                    ' index sent back to the host, and a data-catnum other than 0 marks a category
                    ' by its cache position. data-multi, data-root and data-page are forwarded on
                    ' navigation, and data-isloaded decides whether validation is needed first.
                    imageDataStringBuilder.Append("<div class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & IIf(isImageFolderSelected, " ezfp-image-item-selected", "") & "' id='" & imageFolderID & "_td' ")
                    imageDataStringBuilder.Append("data-ln='" & themeFolder & "' ")
                    imageDataStringBuilder.Append("data-fid='" & imageFolderID & "' ")
                    imageDataStringBuilder.Append("data-position='" & x - 1 & "' ")
                    imageDataStringBuilder.Append("data-multi='" & IIf(hasrootfolders, 1, 0) & "' ")
                    imageDataStringBuilder.Append("data-root='" & IIf(isRootFolder, 1, 0) & "' ")
                    imageDataStringBuilder.Append("data-page='" & page & "' ")
                    imageDataStringBuilder.Append("data-isloaded='" & IIf(isSubFolderLoaded, 1, 0) & "' ")
                    imageDataStringBuilder.Append("data-catnum='" & IIf(isThemedFolder Or isQuickAccessFolder, imageFolderListItemID, 0) & "' ")
                    imageDataStringBuilder.Append("> ")

                    imageDataStringBuilder.Append("<div style='position:relative;'>")
                    imageDataStringBuilder.Append("<div class='mediaitem-container-r'>")
                    ' Category captions use the stripped entry name; folder captions use the
                    ' display name derived from the path and its root flag.
                    If isThemedFolder Or isQuickAccessFolder Then
                        updateDBFolderName = displayname
                    Else
                        updateDBFolderName = getImageFolderDisplayNameByPath(folder, isRootFolder, False)
                    End If

                    uselargeimages = False
                    ' Category thumbnails come from the category thumbnail store, keyed by the
                    ' database id and the category id. Dimensions are computed from the raw value
                    ' before an empty result is swapped for the empty-folder graphic. The final
                    ' URI is put in multifoldername because the img src is built from it.
                    If isThemedFolder Or isQuickAccessFolder Then
                        categoryID = getCategoryIdByName(displayname, 1)
                        thumbnail = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & categoryID, False)
                        doCalculateCategoryThumbDimensions(thumbnail, thumbw, thumbh, uselargeimages, w, h, clipTop, clipRight, clipBottom, clipLeft, offsetTop, offsetLeft, 4)

                        If thumbnail = "" Then
                            thumbnail = "../graphics/empty-folder.png"
                        Else
                            thumbnail = ezfpImageThumbURIFolder & thumbnail
                        End If
                        multifoldername = thumbnail

                    Else
                        ' For folders, the dimensions come from the thumbnail, the folder and its
                        ' favorites flag, and the img src uses multifoldername as the stats call
                        ' left it.
                        doCalculateFolderThumbDimensions(thumbnail, folder, hasImageFolderFavorites, thumbw, thumbh, uselargeimages, w, h, clipTop, clipRight, clipBottom, clipLeft, offsetTop, offsetLeft, 4)
                    End If

                    ' The image part is built in a separate builder so it can be placed after the
                    ' favorite-marker elements inside the tile. That builder is cleared after each
                    ' tile.
                    imageDataStringBuilder4Image.Append("<div class='main-ezfpimagefolder f" & themeFolder & "_container" & If(isFavorite, " ezfp-fav-container", "") & "' style='width:" & w & "px; height:" & h & "px;'>")
                    imageDataStringBuilder4Image.Append(addSelectionCheckbox("", "toggle selection"))
                    ' Without a thumbnail, the image box is centered in the w by h tile: w=200,
                    ' h=150, thumbw=100 and thumbh=80 give top 35px and left 50px. With one, the
                    ' clip rect crops the image and the negative offsets pull the kept part up to
                    ' the tile's top-left.
                    If thumbnail.Trim.Length = 0 Then
                        imageDataStringBuilder4Image.Append("<div id='" & themeFolder & "_imgdiv' style='position:absolute; top:" & CInt((h - thumbh) / 2) & "px; left:" & CInt((w - thumbw) / 2) & "px;'>")
                    Else
                        imageDataStringBuilder4Image.Append("<div id='" & themeFolder & "_imgdiv' style='position:absolute; clip:rect(" & clipTop & "px " & clipRight & "px " & clipBottom & "px " & clipLeft & "px); top:" & -offsetTop & "px; left:" & -offsetLeft & "px;'>")
                    End If
                    imageDataStringBuilder4Image.Append("<IMG id=""" & themeFolder & "_img"" data-fid=""" & imageFolderID & """ class=""ezfp-imgfolder ezfp-hover-image"" style=""width:" & thumbw & "px; height:" & thumbh & "px; vertical-align: bottom;"" src=""" & multifoldername & """ title=""view " & displayname & """>")
                    imageDataStringBuilder4Image.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='f_" & imageFolderID & "_img_overlay'></div>")
                    imageDataStringBuilder4Image.Append("</div>")
                    ' The badge's display follows the show-counts setting, and it stays hidden via
                    ' visibility until the folder is loaded. updateFolderObjectById, defined in
                    ' the page script below, reveals it and fills in the count. When the setting
                    ' is off, the hover handlers show the badge only while the pointer is over the
                    ' tile.
                    imageDataStringBuilder4Image.Append("<span style='display:" & If(frmSettings.chkShowImageFolderCounts.Checked, "inline", "none") & ";" & If(isSubFolderLoaded, "", " visibility:hidden;") & "' class='ezfpmediacount ezfp-image-count' id='" & imageFolderID & "_cnt'>")
                    imageDataStringBuilder4Image.Append(formatMediaCount(ez_folder_text, mediaTypes.picture))
                    imageDataStringBuilder4Image.Append("</span>")
                    imageDataStringBuilder4Image.Append("<div class='ezfp-btband' id='f" & themeFolder & "_div_band'>")
                    imageDataStringBuilder4Image.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='f" & themeFolder & "_div'>")
                    imageDataStringBuilder4Image.Append("<span title='show folder info, add tags' class='glyphicons glyphicons-info-sign cimg ezfp-folderinfo ezfp-options-icon-r'></span>")
                    ' The show-all icon is added only when showFolderShowAllIcon accepts the
                    ' folder's count text.
                    If showFolderShowAllIcon(ez_folder_text) Then
                        imageDataStringBuilder4Image.Append("<span title='show all images' id='showall_" & imageFolderID & "' class='glyphicons glyphicons-search cimg ezfpshowall ezfp-options-icon-r'></span>")
                    End If
                    imageDataStringBuilder4Image.Append("<span title='play slideshow' class='glyphicons glyphicons-pictures cimg ezfp-folderslideshow ezfp-options-icon-r'></span>")

                    imageDataStringBuilder4Image.Append("</span>")
                    imageDataStringBuilder4Image.Append("</div>")
                    imageDataStringBuilder4Image.Append(addHoverOverlay("view " & displayname, False, ""))
                    imageDataStringBuilder4Image.Append("</div>")
                    imageDataStringBuilder4Image.Append("<br>")
                    imageDataStringBuilder.Append("<div id='" & imageFolderID & "_div' style='height:" & h & "px; width:" & w & "px; position:relative; display:inline-block;'>")
                    ' The favorite back image is always present, and its on or off class picks how
                    ' it shows. The star is visible for favorites; for other tiles it is hidden
                    ' until the mouseenter handler shows it, which it does only when data-fav is
                    ' '0'.
                    imageDataStringBuilder.Append("<img id='f" & themeFolder & "_favback' class='ezfp-favfolderback ezfp-favfolder" & If(isFavorite, "on", "off") & "' src='../graphics/favorite-folder-selected.png'>")
                    If isFavorite Then
                        imageDataStringBuilder.Append("<span class='ezfp-fav-on ezfp-fav ezfp-tgfav glyphicon glyphicon-star' title='remove from favorites' data-fav='1' id='f" & themeFolder & "_fav'></span>")
                    Else
                        imageDataStringBuilder.Append("<span class='ezfp-fav-off ezfp-fav ezfp-tgfav glyphicon glyphicon-star' style='display:none;' title='add to favorites' data-fav='0' id='f" & themeFolder & "_fav'></span> ")
                    End If

                    imageDataStringBuilder.Append(imageDataStringBuilder4Image.ToString)
                    imageDataStringBuilder.Append("</div>")
                    imageDataStringBuilder.Append("</div>")
                    imageDataStringBuilder.Append("</div>")
                    ' The caption repeats the tile's position, root and catnum values. It is 30px
                    ' wider than the tile, and only real folders get ezfp-editable, so the
                    ' editable-field handlers leave category names alone.
                    imageDataStringBuilder.Append("<div id=""" & imageFolderID & "_fldr"" class=""ezfpfoldername " & If(isThemedFolder Or isQuickAccessFolder, "", "ezfp-editable") & """ style=""width:" & w + 30 & "px;"" title=""" & displayname & """ data-position=""" & x - 1 & """ data-root=""" & IIf(isRootFolder, "1", "0") & """ data-catnum=""" & imageFolderListItemID & """>")
                    imageDataStringBuilder.Append(stripDescriptors(updateDBFolderName))
                    imageDataStringBuilder.Append("</div>")
                    imageDataStringBuilder.Append("</div>")
                    galleryHTML.Append(imageDataStringBuilder.ToString)
                    imageDataStringBuilder4Image.Clear()
                    x += 1
                    ' Stops after the last list entry, so the last page can hold fewer than
                    ' itemsperpage tiles.
                    If x > l_pictureFolderInfo.totalFolders.Count Then
                        Exit For
                    End If
                Next
            End If
            ' Closes the grid. The next-page loading div is added only on a full load that is not
            ' already on the last page.
            If hasFolders Then
                galleryHTML.Append("</div>")
                If loadmore = False And page <> pages And pages > 0 Then
                    doAddLoadingMoreDiv(galleryHTML)
                End If
            End If

            If Not loadmore Then
                ' With no entries, only the menu, breadcrumb, filter, header and resize handlers
                ' are wired up, since there are no tiles to act on.
                If Not hasFolders Then
                    galleryHTML.Append("<script type='text/javascript'>")
                    galleryHTML.Append("jQuery(document).ready(function($){ ")
                    galleryHTML.Append(" $('body').disableSelection();")
                    doAddImagePageMenuClickEventHandlers(galleryHTML, True)
                    doAddImageBreadCrumbListeners(galleryHTML, 2, True)
                    doAddMediaFilterListeners(galleryHTML, 2, True)
                    doAddHeaderMenuEvents(galleryHTML, True)
                    doAddResizeEvent(galleryHTML, False, True, True)
                    galleryHTML.Append("});")
                    galleryHTML.Append("</script>")
                Else

                    ' This closes maincontainer, which was opened only when there are entries.
                    galleryHTML.Append("</div>")
                    galleryHTML.Append("<script type='text/javascript'>")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        galleryHTML.Append("        function resizeMe(){ ")
                        galleryHTML.Append("         $('#maincontainer').getNiceScroll().resize();")
                        galleryHTML.Append("        } ")
                    End If
                    doAddResizeEvent(galleryHTML, True, True, True)
                    doAddEZFPLoadingIcon(galleryHTML, False)
                    ' These helpers find a tile by id plus '_td'. updateFolderObjectById lets
                    ' later calls into the page mark a tile loaded, set its multi and root flags,
                    ' and show its count; a missing id is ignored.
                    galleryHTML.Append("function doesFolderIDExist(id) { ")
                    galleryHTML.Append(" return $('#' + id + '_td').length;")
                    galleryHTML.Append("} ")
                    galleryHTML.Append("function getFolderMulti(id) { ")
                    galleryHTML.Append(" if(doesFolderIDExist(id) > 0){ ")
                    galleryHTML.Append("      return parseInt($('#' + id + '_td').attr('data-multi'));")
                    galleryHTML.Append(" } else { ")
                    galleryHTML.Append("      return 0;")
                    galleryHTML.Append(" } ")
                    galleryHTML.Append("} ")
                    galleryHTML.Append("function updateFolderObjectById(id, ismultifolder, isrootfolder, fcount) { ")
                    galleryHTML.Append(" if(doesFolderIDExist(id) > 0){")
                    galleryHTML.Append("      $('#' + id + '_td').attr('data-multi', ismultifolder);")
                    galleryHTML.Append("      $('#' + id + '_td').attr('data-root', isrootfolder);")
                    galleryHTML.Append("      $('#' + id + '_td').attr('data-isloaded','1');")
                    galleryHTML.Append("      $('#' + id + '_cnt').css('visibility','visible');")
                    galleryHTML.Append("      $('#' + id + '_cnt').html(fcount);")
                    galleryHTML.Append(" }")
                    galleryHTML.Append("} ")
                    galleryHTML.Append("function doLayoutComplete(){ ")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        galleryHTML.Append("  $('#maincontainer').getNiceScroll().resize();")
                    End If
                    galleryHTML.Append("}")
                    ' Lays out the tiles with isotope masonry on 10px columns. Each completed
                    ' layout resizes the smooth scroller when smooth scrolling is on.
                    galleryHTML.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")
                    galleryHTML.Append("$(document).ready(function() { ")
                    galleryHTML.Append("doShowEZFPLoadingIcon();")
                    galleryHTML.Append(" $('body').disableSelection();")
                    If frmSettings.chkSmoothScrolling.Checked Then
                        addNiceScrollParams(galleryHTML, "#maincontainer", True, False, False, -1, 10000, -1, "")
                    End If

                    ' Handlers are delegated from body, so tiles added later by load-more calls
                    ' get them without rebinding. Hover shows the options band and the star for
                    ' non-favorites, and clears the count background; when counts are turned off,
                    ' it also shows the count.
                    galleryHTML.Append("$('body').on('mouseleave', 'div.hvitem', function(){ ")
                    galleryHTML.Append("  var ln = $(this).attr('data-ln');")
                    galleryHTML.Append("  var fid = $(this).attr('data-fid');")
                    galleryHTML.Append("  $('#f' + ln + '_div_band').css('display','none'); ")
                    galleryHTML.Append("  if($('#f' + ln + '_fav').attr('data-fav') == '0'){$('#f' + ln + '_fav').css('display','none');}")
                    galleryHTML.Append("  $('#' + $(this).attr('data-fid') + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
                    If frmSettings.chkShowImageFolderCounts.Checked = False Then
                        galleryHTML.Append("  $('#' + fid + '_cnt').css('display', 'none');  ")
                    End If
                    galleryHTML.Append("}).on('mouseenter', 'div.hvitem', function(){ ")
                    galleryHTML.Append("  var ln = $(this).attr('data-ln');")
                    galleryHTML.Append("  var fid = $(this).attr('data-fid');")
                    galleryHTML.Append("  $('#f' + ln + '_div_band').css('display','inline'); ")
                    galleryHTML.Append("  if($('#f' + ln + '_fav').attr('data-fav') == '0'){$('#f' + ln + '_fav').css('display','inline');}")
                    galleryHTML.Append("  $('#' + $(this).attr('data-fid') + '_cnt').css('background', 'none');  ")
                    If frmSettings.chkShowImageFolderCounts.Checked = False Then
                        galleryHTML.Append("  $('#' + fid + '_cnt').css('display', 'inline');  ")
                    End If
                    ' A right click records the tile id with the host. A folder (catnum '0') sets
                    ' object context 1, is validated if not yet loaded, and then goes to
                    ' doImageFolderOptions with its position. A category sets context 0 and sends
                    ' its cache position to doImageCategoryOptions.
                    galleryHTML.Append("}).on('contextmenu', 'div.hvitem', function(){ ")
                    galleryHTML.Append("  window.external.setCurrentFolderID($(this).attr('data-fid')); ")
                    galleryHTML.Append("  var ezfpcatnum = $(this).attr('data-catnum'); ")
                    galleryHTML.Append("  if(ezfpcatnum == '0'){")
                    galleryHTML.Append("      window.external.doSetImageObjectContext(1); ")
                    galleryHTML.Append("      if($(this).attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).attr('data-fid'), $(this).attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("  } else {")
                    galleryHTML.Append("      window.external.doSetImageObjectContext(0); ")
                    galleryHTML.Append("      window.external.doImageCategoryOptions(4, ezfpcatnum); ")
                    galleryHTML.Append("  }")
                    galleryHTML.Append("  window.external.doImageFolderOptions($(this).attr('data-position'), 1, $(this).attr('data-multi'));")
                    ' A click on the tile body selects it, validating it first if needed. A click
                    ' on the selection checkbox selects the outermost tile with the second
                    ' argument true.
                    galleryHTML.Append("}).on('click', 'div.hvitem', function(){ ")
                    galleryHTML.Append("      if($(this).attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).attr('data-fid'), $(this).attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("      window.external.doSelectImageFolder($(this).attr('data-position')); ")
                    galleryHTML.Append(addSelectionCheckboxClickEvent("      window.external.doSelectImageFolder($(this).parents('div.hvitem').last().attr('data-position'), true);"))
                    ' A plain click on the image or its overlay works as follows. A folder is
                    ' validated if needed, selected, and opened through doNavigateImageFolder with
                    ' its position, multi flag, id, root flag and page. A category goes to
                    ' doImageCategoryOptions with code 3.
                    galleryHTML.Append("}).on('click', 'img.ezfp-imgfolder, span.ezfp-hover-overlay', function(e){ ")
                    galleryHTML.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
                    galleryHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    galleryHTML.Append("  if(ezfpcatnum == '0'){")
                    galleryHTML.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("      window.external.doSelectImageFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    galleryHTML.Append("      if (!e.ctrlKey && !e.shiftKey){ ")
                    galleryHTML.Append("          window.external.doNavigateImageFolder($(this).parents('div.hvitem').last().attr('data-position'), $(this).parents('div.hvitem').last().attr('data-multi'), $(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-root'), $(this).parents('div.hvitem').last().attr('data-page'));")
                    galleryHTML.Append("      } ")
                    galleryHTML.Append("  } else {")
                    galleryHTML.Append("      if (e.ctrlKey || e.shiftKey){ ")
                    galleryHTML.Append("          window.external.doSelectImageFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    galleryHTML.Append("      } else { ")
                    galleryHTML.Append("          window.external.doImageCategoryOptions(3, ezfpcatnum); ")
                    galleryHTML.Append("      } ")
                    galleryHTML.Append("  }")
                    galleryHTML.Append("  }")
                    ' For a folder, the star makes it the host's current folder through
                    ' doImageFolderOptions code 1, validating it first if needed, then toggles its
                    ' favorite state. A category toggles its favorite state by cache position.
                    galleryHTML.Append("}).on('click', 'span.ezfp-tgfav', function(e){ ")
                    galleryHTML.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
                    galleryHTML.Append("      var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    galleryHTML.Append("      if(ezfpcatnum == '0'){")
                    galleryHTML.Append("          if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    galleryHTML.Append("              window.external.doValidateImageFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    galleryHTML.Append("          }")
                    galleryHTML.Append("          window.external.doImageFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 1, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    galleryHTML.Append("          window.external.doToggleFolderFavorites();")
                    galleryHTML.Append("      } else {")
                    galleryHTML.Append("          window.external.doToggleCategoryFavorites(ezfpcatnum);")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("  } ")
                    ' The info, slideshow and show-all icons follow one pattern. Folders are
                    ' validated if needed and sent to doImageFolderOptions with codes 2, 3 and 13;
                    ' categories go to doImageCategoryOptions with codes 1, 2 and 5. The info icon
                    ' also selects the tile first.
                    galleryHTML.Append("}).on('click', '.ezfp-folderinfo', function(){ ")
                    galleryHTML.Append("  window.external.doSelectImageFolder($(this).parents('div.hvitem').last().attr('data-position')); ")
                    galleryHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    galleryHTML.Append("  if(ezfpcatnum == '0'){")
                    galleryHTML.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("      window.external.doImageFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 2, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    galleryHTML.Append("  } else {")
                    galleryHTML.Append("      window.external.doImageCategoryOptions(1, ezfpcatnum); ")
                    galleryHTML.Append("  }")
                    galleryHTML.Append("}).on('click', '.ezfp-folderslideshow', function(){ ")
                    galleryHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    galleryHTML.Append("  if(ezfpcatnum == '0'){")
                    galleryHTML.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("      window.external.doImageFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 3, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    galleryHTML.Append("  } else {")
                    galleryHTML.Append("      window.external.doImageCategoryOptions(2, ezfpcatnum); ")
                    galleryHTML.Append("  }")
                    galleryHTML.Append("}).on('click', '.ezfpshowall', function(){ ")
                    galleryHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
                    galleryHTML.Append("  if(ezfpcatnum == '0'){")
                    galleryHTML.Append("      if($(this).parents('div.hvitem').last().attr('data-isloaded') == '0'){")
                    galleryHTML.Append("          window.external.doValidateImageFolder($(this).parents('div.hvitem').last().attr('data-fid'), $(this).parents('div.hvitem').last().attr('data-position'));")
                    galleryHTML.Append("      }")
                    galleryHTML.Append("      window.external.doImageFolderOptions($(this).parents('div.hvitem').last().attr('data-position'), 13, $(this).parents('div.hvitem').last().attr('data-multi'));")
                    galleryHTML.Append("  } else {")
                    galleryHTML.Append("      window.external.doImageCategoryOptions(5, ezfpcatnum); ")
                    galleryHTML.Append("  }")
                    ' The load-next and load-previous divs read ezfp_next_page and ezfp_prev_page,
                    ' which each load-more call updates.
                    galleryHTML.Append("}).on('click', 'div.ezfp-loadnext', function(){ ")
                    galleryHTML.Append("    doShowEZFPLoading(1, ezfp_next_page); ")
                    galleryHTML.Append("}).on('click', 'div.ezfp-loadprev', function(){ ")
                    galleryHTML.Append("    doShowEZFPLoading(2, ezfp_prev_page); ")
                    galleryHTML.Append("}); ")

                    doAddSelectable(galleryHTML, mediaTypes.imagefolder, True)
                    doAddEditableFieldEvents(galleryHTML, 1, True)
                    doAddImagePageMenuClickEventHandlers(galleryHTML, True)

                    ' Numbered page links navigate through the host. The dynamic previous handler
                    ' loads the prior page into the grid, and the dynamic next handler scrolls to
                    ' the bottom, where continuous scrolling loads the next page.
                    doAddPageNavClickEventHandlers(galleryHTML, "window.external.doNavigateFolderPage($(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(galleryHTML, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                    doAddPageNavDynClickEventHandlers(galleryHTML, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)

                    doAddHeaderMenuEvents(galleryHTML, True)
                    doAddPageNavEvents(galleryHTML, True)
                    doAddMediaFilterListeners(galleryHTML, 2, True)
                    doAddImageBreadCrumbListeners(galleryHTML, 2, True)
                    galleryHTML.Append("});")
                    galleryHTML.Append("</script>")
                End If
            End If
            currentinavData.navigateback = False
            If Not loadmore Then
                galleryHTML.Append("</BODY></HTML>")
                ' The browser is masked while navigating. The last argument is 0 when coming from
                ' the folder page, 1 when coming from the image page, and -1 otherwise.
                Call doMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, Me, swipeImageWeb, If(iLastImagePage = IMAGE_PAGE_FOLDERS, 0, If(iLastImagePage = IMAGE_PAGE_IMAGES, 1, -1)))
                ' The full page is written to imagelibrary.htm in the local temp folder and
                ' navigated to. The loop then pumps messages until bWebWait is cleared elsewhere
                ' or elapsedTime exceeds 5, so the last selected folder is highlighted only after
                ' that wait.
                QuickWriteFile(LocalAppDataTempFolder & "\imagelibrary.htm", galleryHTML.ToString, False, False)
                bWebWait = True
                webnav(WebBrowser2, LocalAppDataTempFolder & "\imagelibrary.htm")
                Call elapsedTimerInit()
                Do Until bWebWait = False
                    If elapsedTime() > 5 Then
                        Exit Do
                    Else
                        DoEvents(False)
                    End If
                Loop
                doHighlightLastSelectedImageFolder()
            Else
                ' For load-more, the markup is passed through EscapeHTML before being embedded in
                ' a single-quoted script string. moreType is set back to 'F' because the scroll
                ' script shares that variable.
                z = galleryHTML.ToString
                z = EscapeHTML(z)
                execJSScript(WebBrowser2, "moreType='F';", False)
                Select Case loadmoreType
                    ' Append: the next-page variable and the next button's data-page are advanced,
                    ' and the tiles are added with isotope 'appended' so only the new tiles are
                    ' laid out.
                    Case 1
                        execJSScript(WebBrowser2, "ezfp_next_page=" & IIf((page + 1) <= pages, page + 1, 0) & ";", False)
                        If (page + 1) <= pages Then
                            execJSScript(WebBrowser2, "$('#ezfppagenavnext').attr('data-page', '" & (page + 1) & "');", False)
                        End If
                        execJSScript(WebBrowser2, "var $newItems = $('" & z & "'); $('#container').append($newItems).isotope( 'appended', $newItems);", False)
                    ' Prepend: the previous-page variable and the previous button's data-page step
                    ' back. After the tiles are prepended, reloadItems and a sort by
                    ' original-order make isotope re-read the grid in document order, so the new
                    ' tiles come first.
                    Case 2
                        execJSScript(WebBrowser2, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)
                        If (page - 1) > 0 Then
                            execJSScript(WebBrowser2, "$('#ezfppagenavprev').attr('data-page', '" & (page - 1) & "');", False)
                        End If
                        execJSScript(WebBrowser2, "var $newItems = $('" & z & "'); $('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)
                End Select

                ' The active page-link style is moved from whichever link had it to the link of
                ' the page just loaded.
                execJSScript(WebBrowser2, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
                execJSScript(WebBrowser2, "$('#pagenav" & page & "').addClass('ezfp_pagenavactive');", False)
                DoEvents(False)
                galleryHTML.Clear()
                ' The loading divs are updated, and the loading icon is shown again only when
                ' there is still a page in that direction.
                Select Case loadmoreType
                    Case 1
                        doUpdateLoadingNextDiv(WebBrowser2, page, pages)
                        If page < pages Then
                            execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                        End If
                    Case 2
                        doUpdateLoadingPrevDiv(WebBrowser2, page, pages)
                        If page > 1 Then
                            execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                        End If
                End Select
                ' ezfp_loadingmore is cleared once the batch is in place, and the smooth scroller
                ' is resized to take in the added height.
                execJSScript(WebBrowser2, "ezfp_loadingmore = 0;", False)
                If frmSettings.chkSmoothScrolling.Checked Then
                    execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().resize();", False)
                End If

                ' After a prepend, the page scrolls to the tile whose id is built from the last
                ' rendered item's themeFolder, but only if it is not already in view. That tile is
                ' the one sitting just above the tiles shown before.
                Select Case loadmoreType
                    Case 2
                        If themeFolder.Trim.Length > 0 Then
                            themeFolder &= "_td"
                            execJSScript(WebBrowser2, "var pElement = document.getElementById(""" & themeFolder & "_td""); if (pElement != null){" &
                                      "if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#" & themeFolder & "_td', 100);} " &
                                      " }", False)
                        End If
                End Select
                ' Next and previous page buttons are removed according to the current page and the
                ' page count.
                doRemoveNextPrevPageButtons(page, pages, WebBrowser2)
            End If
            ' Restarts the folder count process that was stopped on entry, so counts for the new
            ' tiles are computed in the background.
            doStartFolderImageCountBackgroundProcess()
        Else
            ' With no pages and no filter, nothing is rendered. The navigation key is set to 7 and
            ' tmrNavImages is started instead.
            ezfpImageNavigationData.key = 7
            tmrNavImages.Enabled = True
        End If
        galleryHTML = Nothing

        ' Cleanup runs in both branches: the pictures flag is cleared, the database connection
        ' state is saved, the form is refreshed and the wait status is removed.
        bshowingPictures = False
        saveDBConn(True, False, False, True)
        Me.Refresh()
        displayStatus("", False, -1, False)
    End Sub

#End Region

End Class
