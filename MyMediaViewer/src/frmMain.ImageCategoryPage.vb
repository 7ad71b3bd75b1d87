' Builds the image categories page as one HTML string, writes it to imagelibrary.htm in the local
' temp folder, and loads it into WebBrowser2, waiting in a message-pumping loop until the load
' flag clears. Before building, the main routine resets the shared image-page globals, filters,
' selections and navigation data, and stops the background count processes. The cached
' category-folder list drives the markup, with one tile per category. Each tile's count text comes
' from doGetImageCategoryStats, which in the foreground only reads the g_imgFolderCount cache.
' Counts are filled in by the category count background process, which is restarted at the end.
' Script handlers in the page call back into the host through window.external, passing each tile's
' data-catnum.
Imports System.IO
Imports System.Text

Imports WMPLib
Imports ExpTreeLib
Imports ExpTreeLib.ShellClasses
Imports System.Media
Imports System.Data.SqlServerCe
Imports System.Data.Common

Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Imports System.ComponentModel

Imports System.Drawing


Imports HtmlAgilityPack

Imports MediaInfoNET
Imports MetadataExtractor

Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Passed to doMaskDisplayForNavigate together with WebBrowser2 and pnlPictureWeb just before
    ''' each navigation to the generated page.
    ''' </summary>
    Friend WithEvents swipeImageWeb As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Builds the whole page in sb and navigates to it. The refresh flag only decides whether the
    ''' category cache is cleared first. Tiles are numbered from 1 by itemnum, and that number is
    ''' reused in element ids and data-catnum so the script handlers can report which tile was used.
    ''' </summary>
    Public Sub doGenerateImageCategoryPage(Optional refresh As Boolean = False)
        ' When g_ApplicationExit is 99 nothing is reset or generated.
        If g_ApplicationExit = 99 Then Exit Sub
        ' With Resume Next, a failing step is skipped and generation carries on. The rest of the
        ' page is still written and navigated to. Error handling is turned back off after the
        ' navigation wait.
        On Error Resume Next
        Dim x As Integer
        Dim row As Integer = 0
        Dim catname As String
        Dim trimmedcatname As String
        Dim html As String
        Dim itemnum As Integer = 0
        Dim sb As New System.Text.StringBuilder()
        Dim imgfolder As String
        Dim imgloc As String
        Dim populatecatdb As Boolean = False

        Dim bWasFromQuickFilter As Boolean = False

        gCategory = ""
        gFolder = ""

        If frmTagImage.Visible = True Then
            frmTagImage.Close()
        End If

        g_bypassKeyboardShortcuts = False
        ' Visible image items, slideshow list, filters, favorites and folder-view modes are all
        ' reset here, so the categories page starts with no carried-over selection or filtering.
        g_VisibleMediaItems.clearImageItems()

        bShowAllImagesInFolders = False
        ' Stops the image, folder-count, category-count and tag-count background processes and
        ' cancels async content work before state is reset. The category count process is started
        ' again at the end only if at least one category tile was produced.
        doStopImageBackgroundProcess()
        clearSearchFilters(True, False, False, False, False, False)
        doClearImageFilters(0, True)
        gIsSelectAllMediaInFoldersEvent = False
        bViewingImageFavorites = False
        bViewingImageFavoriteFolders = False
        bViewingImageQuickAccessFolders = False
        currentPictureCategory = ""
        bFindImgDuplicates = False
        isImageBlankPage = False
        doClearAllSelectedImageCategories(True, False)
        doStopFolderImageCountBackgroundProcess()
        doStopCategoryImageCountBackgroundProcess()
        doStopImageTagCountBackgroundProcess()

        doCancelContentAsyncProcess()
        If Not IsNothing(tblPictures) Then
            tblPictures = Nothing
        End If
        g_isWizardImport = False

        doClearNavigationImageDataCache(False)

        g_QuickImagefilter = ""
        currentFolderName = ""
        brefreshPicsPage = True

        currentPictureID = 0
        multiFolderShowAllImages = False

        gPicture = ""
        totalPictureCount = 0
        g_SlideshowPics.Clear()

        bNoSearchPrompt = False

        doToggleWebpageDisplaySettings(pageDisplaySettingsKey.image_categories)
        Dim pageSettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_categories)

        ' A thumbSize of 0 or less gives 0.1 rather than zero. For example, 150 gives 1.5.
        Dim thumbSizePct As Double = (pageSettings.thumbSize / 100)
        If thumbSizePct <= 0 Then
            thumbSizePct = 0.1
        End If
        Dim layoutcols As Integer = pageSettings.layoutColumns
        Dim layoutrows As Integer = pageSettings.layoutRows
        ' The product of the layout settings. For example, 6 columns and 4 rows give 24.
        Dim loadNumMax As Long = layoutcols * layoutrows

        clearPicFolderChecked(False)
        clearPicTagChecked(True)

        g_PictureSavedSearch = ""
        navData.folderpage = 1
        navData.multifolderpage = 1
        navData.lastfolder = ""

        g_selectedImageFolders.Clear()

        If frmMediaInfo.Visible = True Then
            frmMediaInfo.Close()
        End If

        ' Clears the category cache only on an explicit refresh request. The later assignment to
        ' refresh does not re-trigger this.
        If refresh = True Then
            doClearCategoryCache()
        End If

        x = 0
        refresh = True

        ' The previous page is remembered before switching. At navigation it chooses mask mode 0
        ' when the previous page was already the categories page, and 1 otherwise.
        iLastImagePage = iImagePage
        iImagePage = IMAGE_PAGE_CATEGORIES
        g_ImageObjectContext = 0
        WebBrowser2.ContextMenuStrip = PopupMenuCategoriesFolders
        updateStatusStrip(1, False, "")

        navData.ismultifolder = False

        addNavImageCategoriesToHistory()

        ' A search filter in effect clears the search filters a second time before filterpics is
        ' emptied.
        If filterpics = "SEARCHFILTER" Then
            clearSearchFilters(True, False, False, False, False, False)
        End If

        filterpics = ""
        slideshowPicture = ""

        ' The tile page is built only when the category folder list has entries and
        ' first-time-user parameter 1 is "3". Otherwise the else branch builds a wizard page or
        ' blank results. The non-short-circuit And evaluates both conditions.
        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 0 And getFirstTimeUserParam(1) = "3" Then
            If My.Forms.frmSettings.colorsUpdated = False Then
                ' The loading message is skipped while frmSettings reports that colors were just
                ' updated.
                displayStatus("Loading image categories...", False, -1, False)
            End If

            sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", False, False, "", True, "maincontainer", False, 1, False, 1, False, False, False, False, True, False, False, True, False, False, False, False, True, False, True, False))
            ' Sets a page-level script flag before the body is written.
            sb.Append("<script type='text/javascript'>ezfp_allow_more_media_content=1;</script>")
            sb.Append("</head><BODY class='ezfp-body-main'>")
            sb.Append(doAddScrollToTopSpan())
            doAddDisplayOptionsPanel(sb, 3, -1, True, True, False)

            doGenerateImageHeader(sb, False, "", "", "", "", False, False, False, 1, False)

            doAddDropTargetComponents(sb, mediaTypes.picture)

            Dim cnt As Integer = gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count

            sb.Append("<div class='headerpagediv'>")
            sb.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")

            sb.Append("<td width='25%'>")

            ' The title is wrapped in two extra divs only for IE 9 or later. The matching close
            ' tags use the same test, so the nesting stays balanced for either version.
            If IEVersion >= 9 Then
                sb.Append("<div style='position:relative;'>")
                sb.Append("<div class='ezfpleftheader'>")
            End If
            doSetApplicationTitle(sb, EZFP_IMAGE_CATEGORIES, True, "", 0)
            ' Produces text such as " (1,234 categories" followed by the selected-count text, and
            ' the closing parenthesis is appended separately.
            sb.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;'" & " class='" & "hh1cnt" & "'>" & " (" & doGetMediaCountDisplayString(cnt, mediaTypes.category))
            sb.Append(getSelectedMediaDisplayCount(g_selectedImageCategories.Count, False))
            doUpdateSelectedMediaDisplay(mediaTypes.category, True)
            sb.Append(")")
            sb.Append("</span>")
            sb.Append("</span>")
            If IEVersion >= 9 Then
                sb.Append("</div>") 'closes ezfpheader
                sb.Append("</div>") 'closes relative div
            End If

            sb.Append("</td>")

            sb.Append("<td width='50%' class='cell-center'>")
            ' The clear-selection icon is shown inline only while categories are selected. It
            ' calls doImageFolderOptions with code 12, and the slideshow link uses code 11.
            sb.Append(" <span style='font-weight:bold; display:" & IIf(g_selectedImageCategories.Count > 0, "inline", "none") & ";' id='ezfp-selected-categories' " &
                      "title='clear selected categories' " &
                      "onclick='window.external.doImageFolderOptions(-1, 12, 0)' class='ezfp_pagenav'><span class = 'glyphicon glyphicon-remove'></span></span>")
            sb.Append(" <span style='margin-left:0px;' id='ezfp-slideshow-categories' title='" & getSelectedMediaTooltip(mediaTypes.category, 0) &
                      "' onclick='window.external.doImageFolderOptions(-1, 11, 0)' class='ezfp_pagenav'>slideshow</span>")
            sb.Append("</td>")

            sb.Append("<td width='25%'>")

            sb.Append("</td>")

            sb.Append("</tr></table>")
            sb.Append("</div>") 'headerpagediv

            ' The container div inside maincontainer is the element the isotope script lays out.
            ' Each tile carries class item to match its itemSelector.
            sb.Append("<div class='maincontainer' id='maincontainer'>")
            sb.Append("<span id='top'></span>")
            sb.Append("<div id='container'>")

            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            ' Each entry maps a category name to its list of path nodes. A tile is written for
            ' every entry, and reaching the loop body at least once arms the background count
            ' restart.
            For Each itm As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                populatecatdb = True
                itemnum += 1
                catname = itm.Key
                Dim ret As Boolean = False
                Dim s1 As String = Uri.EscapeDataString(System.Net.WebUtility.HtmlEncode(catname))

                Dim catid As Integer = getCategoryIdByName(itm.Key, 1)
                trimmedcatname = stripCharacters(catname)
                ' Thumbnails are looked up under "category_thumb_" plus the database id and the
                ' category id, so the same name in another database keys a different thumbnail.
                imgfolder = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & catid, False)
                Dim f As String = EZFP_CATEGORY & trimmedcatname
                ' Without a stored thumbnail, the first path node whose directory exists is used
                ' to create one and the thumbnail is fetched again. Exit For stops after that
                ' first existing folder. If none exist, imgfolder stays empty and the empty-folder
                ' graphic is used.
                If imgfolder = "" Then
                    For Each cat As ezfpCategoryPathNode In itm.Value
                        If System.IO.Directory.Exists(cat.path) Then
                            displayStatus("Configuring category: " & catname & "...", False, -1, False)
                            doCreateImageFolderThumb(0, cat.path, catname, cat.path, False, False)
                            imgfolder = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & catid, True)
                            Exit For
                        End If
                    Next
                End If

                ' Favorites are matched on the name with EZFP_CATEGORY appended, while selection
                ' is matched on the bare name.
                Dim isFav As Boolean = favoriteImageFolders.Contains(catname & EZFP_CATEGORY)
                Dim isSelected As Boolean = g_selectedImageCategories.Contains(catname)
                sb.Append("<div id='ezfp-image-item-" & itemnum & "' class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & IIf(isSelected, " ezfp-image-item-selected", "") & "'")
                sb.Append(" data-catnum='" & itemnum & "'>")
                sb.Append("<div style='position:relative;'>")
                sb.Append("<div class='mediaitem-container'>")
                Dim createthumbnail As Boolean = False
                Dim calcwidth As Integer
                Dim calcheight As Integer
                Dim adjustedimgheight As Integer
                Dim adjustedimgwidth As Integer
                Dim croph As Integer
                Dim cropw As Integer
                Dim resizeh As Integer
                Dim clipw As Integer
                Dim cattop As Integer
                Dim catleft As Integer

                ' We always want to use consistent sizing for folder categories instead of using the thumbnail folder size,
                ' which can make the folder sizes inconsistent, based on if the file is larger.
                doCalculateCategoryThumbDimensions(imgfolder, calcwidth, calcheight,
                                           createthumbnail, adjustedimgwidth, adjustedimgheight, croph, cropw, resizeh, clipw, cattop, catleft, -1)

                ' The wrapper and container are sized from the adjusted dimensions returned by
                ' reference from doCalculateCategoryThumbDimensions, so every tile gets the same
                ' box whatever the thumbnail file's size.
                sb.Append("<div id='wrapper_" & itemnum & "_div' style='height:" & adjustedimgheight & "px; width:" & adjustedimgwidth & "px; position:relative; display:inline-block;'>")
                sb.Append(addSelectionCheckbox("", "toggle selection"))
                ' The favorite background image is always written and switched by class. The star
                ' is hidden when not a favorite and shown on hover by the mouseenter handler.
                sb.Append("<img id='f" & itemnum & "_favback' class='ezfp-favfolderback ezfp-favfolder" & If(isFav, "on", "off") & "' src='../graphics/favorite-folder-selected.png'>")
                If isFav = True Then
                    sb.Append("<span class='ezfp-fav-on ezfp-fav ezfp-tgfav glyphicon glyphicon-star' title='remove from favorites' data-fav='1' id='f" & itemnum & "_fav'></span>")
                Else
                    sb.Append("<span class='ezfp-fav-off ezfp-fav ezfp-tgfav glyphicon glyphicon-star' style='display:none;' title='add to favorites' data-fav='0' id='f" & itemnum & "_fav'></span> ")
                End If

                sb.Append("<div id='" & trimmedcatname & "_container' class='main-ezfpimagefolder f" & itemnum & "_container" & If(isFav, " ezfp-fav-container", "") & "' style='width:" & adjustedimgwidth & "px; height:" & adjustedimgheight & "px;'>")
                ' Without a thumbnail, the image is centered in the box. For example, a 200px box
                ' with a 150px image gives top 25px. With a thumbnail, the four values fill CSS
                ' clip:rect in top, right, bottom, left order, and the image is shifted up and
                ' left by cattop and catleft.
                If imgfolder.Trim.Length = 0 Then
                    sb.Append("<div id='" & trimmedcatname & "_imgdiv' style='position:absolute; top:" & CInt((adjustedimgheight - calcheight) / 2) & "px; left:" & CInt((adjustedimgwidth - calcwidth) / 2) & "px;'>")
                Else
                    sb.Append("<div id='" & trimmedcatname & "_imgdiv' style='position:absolute; clip:rect(" & croph & "px " & cropw & "px " &
                              resizeh & "px " & clipw & "px); top:" & -cattop & "px; left:" & -catleft & "px;'>")
                End If
                ' Only after the positioning markup is written is imgfolder turned into a URL: the
                ' relative empty-folder graphic, or the thumbnail name prefixed with
                ' ezfpImageThumbURIFolder.
                If imgfolder = "" Then
                    imgfolder = "../graphics/empty-folder.png"
                Else
                    imgfolder = ezfpImageThumbURIFolder & imgfolder
                End If

                imgloc = imgfolder
                ' Ids use the stripped name from stripCharacters, while visible titles use the
                ' HTML-encoded original name.
                sb.Append("<IMG id='" & trimmedcatname & "_img' class=""ezfp-hover-image"" style=""width:" & calcwidth & "px; height:" & calcheight & "px; vertical-align: bottom;"" src=""" & imgloc & """ title=""view " & System.Net.WebUtility.HtmlEncode(catname) & """>")

                sb.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='" & "cat_" & itemnum & "_img_overlay'></div>")
                sb.Append("</div>")

                Dim fcountstr As String = ""
                Dim bisMultiFolder_cat As Boolean = False

                ' Called with isbackgroundprocess False, so it only reads g_imgFolderCount under
                ' the key EZFP_CATEGORY plus stripped name. On a cache miss it returns False and
                ' fcountstr stays empty.
                ret = doGetImageCategoryStats(fcountstr, bisMultiFolder_cat, f, itemnum, itm.Value, False)

                Debug.Print(catname & ": " & fcountstr)

                ' The settings checkbox decides whether the count shows at all. A False result
                ' from the stats call keeps the span's space but hides it with visibility:hidden
                ' until counts exist.
                sb.Append("<span class='ezfpmediacount ezfp-image-count' style='display:" & If(My.Forms.frmSettings.chkShowImageCategoryCounts.Checked = True, "inline", "none") & ";" & If(ret = True, "", " visibility:hidden;") & "' id='" & "cat_" & itemnum & "_cnt'>")
                ' Counts of 1000 or more are shortened by formatMediaCount. For example, "2,500
                ' images" becomes "2k+ images".
                sb.Append(formatMediaCount(fcountstr, mediaTypes.picture))
                sb.Append("</span>")

                sb.Append("<div class='ezfp-btband' id='c" & itemnum & "_div_band'>")

                sb.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='c" & itemnum & "_div'>")
                sb.Append("<span title='show category info, add tags' class='glyphicons glyphicons-info-sign cimg ezfpcategoryinfo ezfp-options-icon-r'></span>")
                ' Whether the show-all icon is offered is decided by showFolderShowAllIcon from
                ' the count text alone.
                If showFolderShowAllIcon(fcountstr) = True Then
                    sb.Append("<span title='show all images' class='glyphicons glyphicons-search cimg ezfpshowall ezfp-options-icon-r'></span>")
                End If
                sb.Append("<span title='play slideshow' class='glyphicons glyphicons-pictures flip cimg ezfpcategoryslideshow ezfp-options-icon-r'></span>")
                sb.Append("</span>")
                sb.Append("</div>")

                sb.Append(addHoverOverlay("view " & System.Net.WebUtility.HtmlEncode(catname), False, ""))
                sb.Append("</div>")
                sb.Append("</div>") 'closes c1div
                sb.Append("</div>") 'closes relative div inline-block
                sb.Append("</div>") 'maincontainercategory div container
                ' The name div is 30px wider than the thumbnail box. For example, 180 gives 210.
                ' It carries the same data-catnum and the ezfp-editable class that the
                ' editable-field events bind to.
                sb.Append("<div id=" & Chr(34) & "cn" & itemnum & Chr(34) & " class=" & Chr(34) & "ezfpcategoryname ezfp-editable" & Chr(34) & " style=" & Chr(34) & "position:relative; width:" & (adjustedimgwidth + 30) & "px;" & Chr(34) & " title=" & Chr(34) & System.Net.WebUtility.HtmlEncode(catname) & Chr(34) & " data-catnum=" & Chr(34) & itemnum & Chr(34) & ">")
                sb.Append(System.Net.WebUtility.HtmlEncode(catname))

                sb.Append("</div>") 'ezfpcategory name div
                sb.Append("</div>")
                x = x + 1
            Next

            sb.Append("</div>") 'closes maincontainer div
            sb.Append("</div>")

            sb.Append("<script type='text/javascript'>")

            ' resizeMe and the NiceScroll resize in doLayoutComplete exist only when smooth
            ' scrolling is enabled, because NiceScroll is only attached in that case.
            If My.Forms.frmSettings.chkSmoothScrolling.Checked = True Then
                sb.Append("        function resizeMe(){ ")
                sb.Append("         $('#maincontainer').getNiceScroll().resize();")
                sb.Append("        } ")
            End If

            doAddResizeEvent(sb, True, True, True)

            ' Passed to isotope as onLayout so the scroll bar is resized after each layout pass.
            sb.Append("function doLayoutComplete(){ ")
            If My.Forms.frmSettings.chkSmoothScrolling.Checked = True Then
                sb.Append("  $('#maincontainer').getNiceScroll().resize();")
            End If
            sb.Append("}")

            ' The host receives the tile number with mode 2 for a plain click. Context menu uses 1
            ' and the selection checkbox uses 9.
            sb.Append("function doSelectCategory(ezfpcatnum){ ")
            sb.Append("  window.external.doSelectCategory(ezfpcatnum, 2);")
            sb.Append("}")

            sb.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")

            ' A second isotope layout runs one second after the document is ready, after the
            ' initial layout done when the script is parsed.
            sb.Append("$(document).ready(function() { ")
            sb.Append(" setTimeout(function(){ ")
            sb.Append(" $('#container').isotope('reLayout'); ")
            sb.Append(" }, 1000);")

            doAddSelectable(sb, mediaTypes.category, True)
            doAddEditableFieldEvents(sb, 1, True)
            doAddImagePageMenuClickEventHandlers(sb, True)
            doAddHeaderMenuEvents(sb, True)
            doAddPageNavEvents(sb, True)

            If My.Forms.frmSettings.chkSmoothScrolling.Checked = True Then
                addNiceScrollParams(sb, "#maincontainer", True, False, False, -1, 10000, -1, "")
            End If
            sb.Append("  $('body').disableSelection();")

            ' On leave, the option band is hidden and the count gets its dark background back.
            ' When counts are turned off in settings, the count only appears while hovering. A
            ' star with data-fav 0 is shown only on hover.
            sb.Append("  $('body').on('mouseleave', 'div.ezfpcategory', function(){ ")
            sb.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
            sb.Append("      $('#c' + ezfpcatnum + '_div_band').css('display','none'); ")
            sb.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
            If My.Forms.frmSettings.chkShowImageCategoryCounts.Checked = False Then
                sb.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('display', 'none');  ")
            End If
            sb.Append("      if($('#f' + ezfpcatnum + '_fav').attr('data-fav') == '0'){$('#f' + ezfpcatnum + '_fav').css('display','none');}")
            sb.Append("  }).on('mouseenter', 'div.ezfpcategory', function(){ ")
            sb.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
            sb.Append("      $('#c' + ezfpcatnum + '_div_band').css('display','inline'); ")
            sb.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('background', 'none');  ")
            If My.Forms.frmSettings.chkShowImageCategoryCounts.Checked = False Then
                sb.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('display', 'inline');  ")
            End If
            sb.Append("      if($('#f' + ezfpcatnum + '_fav').attr('data-fav') == '0'){$('#f' + ezfpcatnum + '_fav').css('display','inline');}")
            ' Each mouseenter also reports the hovered tile to the host with option 4.
            sb.Append("      window.external.doImageCategoryOptions(4, ezfpcatnum); ")
            sb.Append("}).on('contextmenu', 'div.ezfpcategory', function(){ ")
            sb.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
            sb.Append("      window.external.doSelectCategory(ezfpcatnum, 1); ")
            sb.Append("}).on('click', 'div.ezfpcategory', function(e){ ")
            sb.Append("      doSelectCategory($(this).attr('data-catnum')); ")
            ' A star click without Ctrl or Shift toggles the favorite through the host. The
            ' handler looks up data-catnum on the outermost hvitem ancestor.
            sb.Append("}).on('click', 'span.ezfp-tgfav', function(e){ ")
            sb.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
            sb.Append("      var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum'); ")
            sb.Append("      window.external.doToggleCategoryFavorites(ezfpcatnum);")
            sb.Append("  } ")
            sb.Append(addSelectionCheckboxClickEvent("      window.external.doSelectCategory($(this).parents('div.ezfpcategory').last().attr('data-catnum'), 9);"))
            ' Image or overlay clicks without Ctrl or Shift open the category with option 3.
            ' stopPropagation keeps the tile's own click handler from also selecting it. With Ctrl
            ' or Shift the click falls through to selection.
            sb.Append("  }).on('click', 'img.ezfp-hover-image, span.ezfp-hover-overlay', function(e){ ")
            sb.Append("      if (!e.ctrlKey && !e.shiftKey){ ")
            sb.Append("          var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
            sb.Append("          window.external.doImageCategoryOptions(3, ezfpcatnum); ")
            sb.Append("          e.stopPropagation(); ")
            sb.Append("      } ")
            ' Info uses option 1, slideshow option 2 and show-all option 5. Only show-all stops
            ' propagation.
            sb.Append("  }).on('click', '.ezfpcategoryinfo', function(e){ ")
            sb.Append("      var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
            sb.Append("      window.external.doImageCategoryOptions(1, ezfpcatnum); ")
            sb.Append("  }).on('click', '.ezfpcategoryslideshow', function(e){ ")
            sb.Append("      var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
            sb.Append("      window.external.doImageCategoryOptions(2, ezfpcatnum); ")
            sb.Append("  }).on('click', '.ezfpshowall', function(e){ ")
            sb.Append("      var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
            sb.Append("      window.external.doImageCategoryOptions(5, ezfpcatnum); ")
            sb.Append("      e.stopPropagation(); ")

            sb.Append("  }); ")
            sb.Append("});")

            sb.Append("</script>")
            sb.Append("</BODY></HTML>")
        Else
            Dim bIsNewWizard As Boolean
            Dim defQuickFilter As String = "1"
            ' defQuickFilter goes in as "1" and is passed on to whichever page is generated. The
            ' wizard page is used when IsNewUserWizard reports a new user, and blank search
            ' results otherwise.
            bIsNewWizard = IsNewUserWizard(1, defQuickFilter)
            If bIsNewWizard = True Then
                html = doGenerateNewUserWizardPage(1, defQuickFilter)
            Else
                html = doGenerateBlankSearchResults(1, defQuickFilter)
            End If

            sb.Append(html)
        End If

        ' The same temp file is overwritten on every call, and the browser always loads from this
        ' path.
        QuickWriteFile(LocalAppDataTempFolder & "\imagelibrary.htm", sb.ToString, False, False)

        doMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, Me, swipeImageWeb, If(bWasFromQuickFilter Or iLastImagePage = IMAGE_PAGE_CATEGORIES, 0, 1))
        elapsedTimerInit()
        ' The flag must be set before navigating. The loop pumps messages until bWebWait is
        ' cleared elsewhere or elapsedTime since elapsedTimerInit exceeds 8, so a page that never
        ' signals completion cannot block forever.
        bWebWait = True
        webnav(WebBrowser2, LocalAppDataTempFolder & "\imagelibrary.htm")
        While bWebWait = True
            If elapsedTime() > 8 Then
                Exit While
            End If
            DoEvents(False)
        End While

        bshowingPictures = False
        Me.Refresh()
        On Error GoTo 0
        sb = Nothing
        displayStatus("", False, -1, False)
        ' The background counter is restarted only when the tile loop ran, and it fills the count
        ' cache that the hidden count spans are waiting on.
        If populatecatdb = True Then
            doStartCategoryImageCountBackgroundProcess()
        End If
    End Sub
    ''' <summary>
    ''' The suffix is chosen by media type, and " folders" is used instead when the text lacks the
    ''' type suffix but mentions folders. The suffix, commas and spaces are removed and the rest is
    ''' parsed. At 1000 or more, the value becomes thousands with "k+". For example, "12,345 images"
    ''' becomes "12k+ images" and "1,500 folders" becomes "1k+ folders". Singular text such as "1
    ''' folder" matches neither suffix and is returned as is. Any parse error returns the input
    ''' unchanged.
    ''' </summary>
    Private Function formatMediaCount(cnt As String, mtype As mediaTypes) As String
        Dim countstr As String = cnt
        Dim mediacnt As Integer
        Dim strformat As String = ""
        Try
            Select Case mtype
                Case mediaTypes.movie
                    strformat = " videos"
                Case mediaTypes.picture
                    strformat = " images"
            End Select
            If countstr.Contains(strformat) = False AndAlso countstr.Contains("folders") Then
                strformat = " folders"
            End If
            If countstr.Contains(strformat) = True Then
                countstr = countstr.Replace(strformat, "")
                countstr = countstr.Replace(",", "")
                countstr = countstr.Replace(" ", "")
                mediacnt = CInt(countstr)
                If mediacnt >= 1000 Then
                    cnt = mediacnt \ 1000 & "k+" & strformat
                End If
            End If
        Catch ex As Exception

        End Try
        Return cnt
    End Function
    ''' <summary>
    ''' The format keeps at least one digit and groups thousands. For example, 0 gives "0 images", 1
    ''' gives "1 image" and 1234567 gives "1,234,567 images". Types not listed get no suffix.
    ''' </summary>
    Private Function doGetMediaCountDisplayString(cnt As Integer, _mediatype As mediaTypes) As String
        Dim itemText As String = ""
        Select Case _mediatype
            Case mediaTypes.movie
                itemText = If(cnt = 1, " video", " videos")
            Case mediaTypes.picture
                itemText = If(cnt = 1, " image", " images")
            Case mediaTypes.videofolder, mediaTypes.videomultifolder, mediaTypes.multifolder, mediaTypes.imagefolder
                itemText = If(cnt = 1, " folder", " folders")
            Case mediaTypes.videocategory, mediaTypes.category
                itemText = If(cnt = 1, " category", " categories")
            Case mediaTypes.imagetagcategory, mediaTypes.videotagcategory
                itemText = If(cnt = 1, " tag", " tags")
        End Select
        Return Format(cnt, "###,###,##0") & itemText
    End Function
    ''' <summary>
    ''' Counts come from g_vidFolderCount when present. Otherwise, no path gives "0 folders" and
    ''' several paths give the path count as folders, flagged multi-folder. One path counts its
    ''' top-level videos and its subfolders from the database. With no subfolders the video count is
    ''' shown. Otherwise the subfolders are shown, plus one when the folder itself holds videos. For
    ''' example, 3 subfolders and some files give "4 folders". The flag is only ever set True here.
    ''' </summary>
    Private Sub doGetVideoCategoryStats(ByRef fcount As String, ByRef bisMultiFolder As Boolean, ByRef fcntid As String,
                                        ByRef catnum As Integer, ByRef itm As List(Of ezfpCategoryPathNode))
        Dim fcntrec As ezfpFolderCntParams
        Dim cnt As Integer
        If g_vidFolderCount.ContainsKey(fcntid) = False Then
            cnt = itm.Count
            Select Case cnt
                Case 0
                    fcount = "0 folders"
                Case 1
                    fcount = "1 folder"

                    Dim fileCount As Integer = getFolderVideoCount(itm.Item(0).path, itm.Item(0).categoryid, SearchOption.TopDirectoryOnly, True)
                    Dim subdircount As Integer = getFolderDirectoryfromDBCount(itm.Item(0).path, itm.Item(0).categoryid, Nothing)

                    If subdircount = 0 Then
                        fcount = doGetMediaCountDisplayString(fileCount, mediaTypes.movie)
                    Else
                        If fileCount > 0 Then
                            subdircount += 1
                        End If
                        fcount = doGetMediaCountDisplayString(subdircount, mediaTypes.videofolder)
                        If subdircount > 1 Then
                            bisMultiFolder = True
                        End If
                    End If
                Case Else
                    fcount = doGetMediaCountDisplayString(itm.Count, mediaTypes.videofolder)
                    bisMultiFolder = True
            End Select
            fcntrec = New ezfpFolderCntParams
            ' The stored id matches the count span id used on the page, so a later update can find
            ' the span from the cache record.
            fcntrec.id = "cat_" & catnum & "_cnt"
            fcntrec.count = fcount
            fcntrec.isMultiFolder = bisMultiFolder
            fcntrec.path = ""
            ' Checks the key again before adding, so a key that was added meanwhile is not added
            ' twice.
            If g_vidFolderCount.ContainsKey(fcntid) = False Then
                g_vidFolderCount.Add(fcntid, fcntrec)
            End If
        Else
            fcount = g_vidFolderCount.Item(fcntid).count
            bisMultiFolder = g_vidFolderCount.Item(fcntid).isMultiFolder
        End If
    End Sub

    ''' <summary>
    ''' Works like the video version, but counts images and subfolders from the file system. It only
    ''' computes when isbackgroundprocess is True. In the foreground a cache miss returns False and
    ''' leaves fcount and bisMultiFolder as the caller passed them. True means fcount holds a cached
    ''' or newly computed count.
    ''' </summary>
    Private Function doGetImageCategoryStats(ByRef fcount As String, ByRef bisMultiFolder As Boolean, ByRef fcntid As String,
                                        ByRef catnum As Integer, ByRef itm As List(Of ezfpCategoryPathNode), Optional isbackgroundprocess As Boolean = False) As Boolean
        Dim fcntrec As ezfpFolderCntParams
        Dim cnt As Integer
        Dim bProcessed As Boolean = False
        If g_imgFolderCount.ContainsKey(fcntid) = False Then
            If isbackgroundprocess = True Then
                bProcessed = True
                cnt = itm.Count
                Select Case cnt
                    Case 0
                        fcount = "0 folders"
                    Case 1
                        fcount = "1 folder"
                        Dim filecount As Integer = getFolderImageCount(itm.Item(0).path, SearchOption.TopDirectoryOnly)
                        Dim subdircount As Integer = getFolderDirectoryCount(itm.Item(0).path)
                        If subdircount = 0 Then
                            fcount = doGetMediaCountDisplayString(filecount, mediaTypes.picture)
                        Else
                            If filecount > 0 Then
                                subdircount += 1
                            End If
                            fcount = doGetMediaCountDisplayString(subdircount, mediaTypes.imagefolder)
                            If subdircount > 1 Then
                                bisMultiFolder = True
                            End If
                        End If
                    Case Else
                        fcount = doGetMediaCountDisplayString(itm.Count, mediaTypes.imagefolder)
                        bisMultiFolder = True
                End Select
                fcntrec = New ezfpFolderCntParams
                fcntrec.id = "cat_" & catnum & "_cnt"
                fcntrec.count = fcount
                fcntrec.isMultiFolder = bisMultiFolder
                fcntrec.path = ""
                ' The key is checked again so an entry added between the first check and here is
                ' kept rather than added a second time.
                If g_imgFolderCount.ContainsKey(fcntid) = False Then
                    g_imgFolderCount.Add(fcntid, fcntrec)
                End If
            Else
                bProcessed = False
            End If
        Else
            bProcessed = True
            fcount = g_imgFolderCount.Item(fcntid).count
            bisMultiFolder = g_imgFolderCount.Item(fcntid).isMultiFolder
        End If
        Return bProcessed
    End Function

    Private Sub optVidOptions5_CheckedChanged(sender As Object, e As EventArgs) Handles optVidOptions5.CheckedChanged
        handleVidOptionSelect(optVidOptions5, False)
    End Sub

    Private Sub AddToWatchLaterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToWatchLaterToolStripMenuItem.Click
        ' Passes 1 when optVidOptions5 is checked and 0 otherwise.
        doAddToWatchLater(If(optVidOptions5.Checked, 1, 0), False)
    End Sub
    ''' <summary>
    ''' The label text is only assigned when it differs. Progress is stored in Tag as value, UDELIM
    ''' and total, and Invalidate forces a repaint after the Tag changes.
    ''' </summary>
    Private Sub doUpdateBackgroundProcessStatus(msg As String, value As Integer, total As Integer)
        If tsBackgroundProcessStatus.Text <> msg Then
            tsBackgroundProcessStatus.Text = msg
        End If
        tsBackgroundProgress.Tag = value & UDELIM & total
        tsBackgroundProgress.Invalidate()
    End Sub
End Class
