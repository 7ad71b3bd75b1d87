' Builds the video categories library page as one HTML document for the embedded browser, along
' with small helpers that produce reusable markup and script pieces. doGenerateVideoCategoryPage
' first resets the video page state and stops background work. It then appends a header, one tile
' per entry in gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, and a script block whose
' jQuery handlers call back into the host through window.external with numeric action codes. The
' result is written to videolibrary.htm in the local temp folder and navigated to, and the host
' then pumps events until the page signals it has loaded or a timeout passes. When there are no
' categories, or the first-time flag is not "3", a new-user wizard page or a blank results page is
' written instead.
#Region "Imports"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports MetadataExtractor
Imports Microsoft.Win32
Imports MyMediaViewer.module1
Imports Newtonsoft
Imports Newtonsoft.Json
Imports MetadataExtractor.Formats.Exif
Imports System.Data.SqlServerCe
Imports System.Security.Permissions
Imports Imazen.WebP
Imports System.Text.StringBuilder
Imports System.Text.RegularExpressions.Regex
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports ExpTreeLib
Imports Ionic.Zip
Imports MadMilkman.Ini

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Properties"

    'favorites for videos Files and Folders

#End Region

#Region "Video Library"

    ''' <summary>
    ''' The noHTML switch drops the wrapping span so the same count text can be used outside markup,
    ''' and the format string adds thousands separators.
    ''' </summary>
    Private Function getSelectedMediaDisplayCount(cnt As Integer, Optional noHTML As Boolean = False) As String
        ' Example: cnt 1234 gives ", &nbsp;1,234 selected" inside the ezfp-media-selected-cnt
        ' span. cnt 0 or less gives an empty span, or "" with noHTML.
        Return (If(noHTML, "", "<span id=""ezfp-media-selected-cnt"">")) & If(cnt > 0, ", &nbsp;" & Format(cnt, "###,###,##0") & " selected", "") & (If(noHTML, "", "</span>"))
    End Function

    ''' <summary>
    ''' Picks tooltip text from the media type and from whether the matching global selection list
    ''' has any entries. key only matters for image folders: 0 gives the slideshow text, 1 gives the
    ''' show-images text, and any other key leaves the result empty.
    ''' </summary>
    Private Function getSelectedMediaTooltip(ByVal typ As mediaTypes, Optional ByVal key As Integer = 0) As String
        Dim res As String = ""
        Select Case typ
            Case mediaTypes.category
                If g_selectedImageCategories.Count > 0 Then
                    res = "Play slideshow of selected categories"
                Else
                    res = "Play slideshow of all categories"
                End If
            Case mediaTypes.imagefolder
                If g_selectedImageFolders.Count > 0 Then
                    Select Case key
                        Case 0
                            res = "Play slideshow of selected folders"
                        Case 1
                            res = "Show images in selected folders"
                    End Select
                Else
                    Select Case key
                        Case 0
                            res = "Play slideshow of all folders"
                        Case 1
                            res = "Show images in all folders"
                    End Select
                End If
            Case mediaTypes.imagetagcategory
                If g_selectedImageTagCategories.Count > 0 Then
                    res = "show images with selected tags"
                Else
                    res = "show all images"
                End If
            ' VB Select Case arms do not fall through, so movie, picture and videocategory match
            ' these empty arms and return "" rather than reaching the video folder text below.
            Case mediaTypes.movie
            Case mediaTypes.picture
            Case mediaTypes.videocategory
            Case mediaTypes.videofolder
                If g_selectedVideoFolders.Count > 0 Then
                    res = "show videos in selected folders"
                Else
                    res = "show all videos"
                End If
            Case mediaTypes.videotagcategory
                If g_selectedVideoTagCategories.Count > 0 Then
                    res = "show videos with selected tags"
                Else
                    res = "show all videos"
                End If
        End Select
        Return res
    End Function

    ''' <summary>
    ''' The whole page build is skipped when g_ApplicationExit is 99. Otherwise the order is: reset
    ''' state and stop background work, build the HTML, write it to disk, then navigate and wait.
    ''' </summary>
    Public Sub doGenerateVideoCategoryPage(Optional refresh As Boolean = False)
        If g_ApplicationExit <> 99 Then
            Dim thumb As String
            Dim category As String
            Dim cnt As Integer = 0
            Dim catcnt As Integer = 0
            Dim ezfpImageTemp As New StringBuilder()
            Dim originalImagePath As String
            Dim hasError As Boolean = False

            g_isWizardImport = False
            ' The previous page index is kept before the index is reset to 0, because the
            ' navigation mask call near the end picks transition mode 0 whenever the previous
            ' index was 0.
            iLastVideoPage = iVideoPage
            iVideoPage = 0

            gIsSelectAllMediaInFoldersEvent = False
            g_VideoObjectContext = 0

            doClearVideoFilters(0)

            'added to stop background tasks before page generates
            doCancelContentAsyncProcess()
            ' Both background processes are stopped before the grid data and visible video items
            ' are cleared, so the new page starts from empty collections.
            doStopVideoPageBackgroundProcess()
            doStopVideoTagCountBackgroundProcess()

            doClearVideoGridData()

            g_VisibleMediaItems.clearVideoItems()
            doInitGlobalVideoSettings()

            isVideoBlankPage = False
            gvCategory = ""
            gvFolder = ""
            selectVideoTagByID = ""

            ' A tag window left open from another page is closed, and keyboard shortcuts are
            ' handed back to this form.
            If My.Forms.frmTagImage.Visible Then
                My.Forms.frmTagImage.Close()
            End If
            g_bypassKeyboardShortcuts = False 'release keyboard shortcuts back to this form

            ' When clips or a playlist are showing, the code navigates back to the video home
            ' first, before the display settings are toggled.
            If bShowingVideoClips Or bShowingPlaylist Then
                doNavHomeVideos(True)
            End If
            'turn off all movie/slideshow layers
            'clear selected hits
            'turn off scene selector
            'start background thread to calculate counts in background
            'reset isotope grid - clear all hits, filters, shuffle, sorts
            'manage and store width and height for all items
            doToggleVideoDisplaySettings()

            Dim itemsize As Double = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_categories).thumbSize / 100

            ' Favorite views, selected categories, the folder count process, the navigation cache
            ' and the selected folders are all reset, so the category page never opens filtered by
            ' an earlier folder view.
            bViewingVideoFavorites = False
            bViewingVideoFavoriteFolders = False
            doClearAllSelectedVideoCategories(True, False)
            doStopFolderVideoCountBackgroundProcess()
            doClearNavigationVideoDataCache(False)
            g_selectedVideoFolders.Clear()

            If My.Forms.frmMediaInfo.Visible Then
                My.Forms.frmMediaInfo.Close()
            End If
            ' Right-clicks in the main browser now use the categories and folders menu.
            WebBrowser1.ContextMenuStrip = PopupMenuCategoriesFolders
            updateStatusStrip(0, False, "")
            'Do Nothing if no media source folders are set
            addNavVideoCategoriesToHistory()
            If Not My.Forms.frmSettings.colorsUpdated Then displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            ' The And operator does not short-circuit, so getFirstTimeUserParam(0) is evaluated
            ' even when the list is empty. The category page is built only when at least one
            ' category exists and the parameter equals "3".
            If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 And getFirstTimeUserParam(0) = "3" Then 'Please Add Folor to Library has been closed
                ' Writes the document head with styles and scripts. The body tag appended next
                ' closes that head.
                ezfpImageTemp.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", False, False, "", True, "maincontainer", False, 1, False, 0, False, False, False, False, True, False, False, True, False, False, False, True, True, False, True, False))

                ezfpImageTemp.Append("</head><BODY class='ezfp-body-main'>")
                ezfpImageTemp.Append(doAddScrollToTopSpan)

                doAddDisplayOptionsPanel(ezfpImageTemp, 7, -1, True, True, False) 'always show display settings - for now anyway.

                doGenerateVideoHeader(ezfpImageTemp, 3, False, EZFP_VIDEO_CATEGORIES, False, False, False)
                doAddDropTargetComponents(ezfpImageTemp, mediaTypes.movie)

                ' cnt is the number of categories, and it is shown in the header count.
                cnt = gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count

                ezfpImageTemp.Append("<div class='headerpagediv'>")
                ezfpImageTemp.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                ezfpImageTemp.Append("<td width='25%'>")
                ' With IE 9 or later the title gets two extra positioned divs. They are closed
                ' under the same test below so the markup stays balanced.
                If IEVersion >= 9 Then
                    ezfpImageTemp.Append("<div style='position:relative;'>")
                    ezfpImageTemp.Append("<div class='ezfpleftheader'>")
                End If
                doSetApplicationTitle(ezfpImageTemp, EZFP_VIDEO_CATEGORIES, True, "", 0)
                ' The count span wraps the category count plus the selected count. For example,
                ' with 3 selected the text ", &nbsp;3 selected" is placed before the closing
                ' parenthesis.
                ezfpImageTemp.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'> (" & (doGetMediaCountDisplayString(cnt, mediaTypes.videocategory)))
                ezfpImageTemp.Append(getSelectedMediaDisplayCount(g_selectedVideoCategories.Count))
                doUpdateSelectedMediaDisplay(mediaTypes.videocategory, True)
                ezfpImageTemp.Append(")")
                ezfpImageTemp.Append("</span>")
                ezfpImageTemp.Append("</span>")
                If IEVersion >= 9 Then
                    ezfpImageTemp.Append("</div>")
                    ezfpImageTemp.Append("</div>")
                End If
                ezfpImageTemp.Append("</td>")
                ' The centre and right header cells are appended empty so the title cell keeps its
                ' 25% width.
                ezfpImageTemp.Append("<td width='50%' class='cell-center'>")
                ezfpImageTemp.Append("</td>")

                ezfpImageTemp.Append("<td width='25%'>")
                ezfpImageTemp.Append("</td>")
                ezfpImageTemp.Append("</tr></table>") 'main menubar table
                ezfpImageTemp.Append("</div>")

                ezfpImageTemp.Append("<div class='maincontainer' id='maincontainer'>")
                ezfpImageTemp.Append("<span id='top'></span>")

                ezfpImageTemp.Append("<div id='container'>")
                Dim catId As Integer

                displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

                ' catcnt numbers tiles from 1 in dictionary order. Every element id on a tile
                ' (ezfp-image-item-N, fN_fav, cat_N_cnt, cN_div_band, cnN) and its data-catnum
                ' come from this number, and that number is what the script passes back to the
                ' host.
                For Each _category As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                    catcnt = catcnt + 1
                    category = _category.Key
                    Dim alink As String = Uri.EscapeDataString(WebUtility.HtmlEncode(category))
                    ' The thumbnail cache key joins the database id and the category id. For
                    ' example, database 2 and category 15 give "category_thumb_2_15".
                    catId = getCategoryIdByName(_category.Key, 0)
                    ' The stripped name is used in element ids (_container, _imgdiv, _img), while
                    ' the raw name is only shown after HTML encoding.
                    Dim escapedCategoryName As String = stripCharacters(category)
                    thumb = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & catId, False)
                    Dim ezfpthumb As String = EZFP_CATEGORY & escapedCategoryName
                    ' With no cached thumbnail, the category's folders are tried in order. Folders
                    ' missing on disk are skipped, and a thumb is generated and reread for each
                    ' remaining one. The loop stops at the first non-empty result; if none
                    ' succeeds, thumb stays "" and the placeholder image is used.
                    If thumb = "" Then
                        'change so that it iterates though a category folder until it finds one that exists in the cd.
                        For Each _catfolder As ezfpCategoryPathNode In _category.Value
                            If System.IO.Directory.Exists(_catfolder.path) Then
                                displayStatus("Configuring category: " & category & "...", False, -1, False)
                                doCreateVideoFolderThumb(0, _catfolder.path, catId, "", "")
                                thumb = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & catId, True)
                                If thumb.Length > 0 Then Exit For
                            End If
                        Next
                    End If

                    ' A category counts as a favorite when favoriteVideoFolders holds its name
                    ' with the EZFP_CATEGORY suffix added, which keeps category entries apart from
                    ' plain folder entries.
                    Dim ezfpCatFilteredIsVisible As Boolean = g_selectedVideoCategories.Contains(category)
                    Dim ezfpCatFavIsVisible As Boolean = favoriteVideoFolders.Contains(category & EZFP_CATEGORY)

                    ' Selected categories get the extra selected class so the tile renders as
                    ' selected after a rebuild.
                    ezfpImageTemp.Append("<div id='ezfp-image-item-" & catcnt & "' class='item ezfpcategory ezfp-isospc hvitem ezfp-hover-image-container ezfp-image-item" & (If(ezfpCatFilteredIsVisible, " ezfp-image-item-selected", "")) & "'")
                    'the data attributes are used with the selection checkbox
                    ezfpImageTemp.Append(" data-catnum='" & catcnt & "'>")
                    ezfpImageTemp.Append("<div style='position:relative;'>")
                    ezfpImageTemp.Append("<div class='mediaitem-container'>")

                    ' The tile size passed to the dimension calculation is fixed at 7.
                    Dim ti As Integer = 7 'itemsize

                    Dim thumbError As Boolean = False
                    Dim thumbHeight As Integer
                    Dim thumbWidth As Integer
                    Dim y As Integer
                    Dim clipRight As Integer
                    Dim clipLeft As Integer
                    Dim clipBottom As Integer
                    Dim newWidth As Integer
                    Dim newHeight As Integer
                    Dim fIncrease As Integer
                    Dim hIncrease As Integer
                    ' Fills the dimension variables used below. thumbWidth and thumbHeight size
                    ' the tile box, newWidth and newHeight size the image, y and the clip values
                    ' crop it, and fIncrease and hIncrease shift it up and left.
                    doCalculateCategoryThumbDimensions(thumb, newWidth, newHeight, thumbError, thumbWidth, thumbHeight, y, clipRight, clipBottom, clipLeft, fIncrease, hIncrease, ti)


                    ezfpImageTemp.Append("<div id='wrapper_" & catcnt & "_div' style='height:" & thumbHeight & "px; width:" & thumbWidth & "px; position:relative; display:inline-block;'>")

                    ezfpImageTemp.Append(addSelectionCheckbox())

                    ' The favorite backdrop image switches between the ezfp-favfolderon and
                    ' ezfp-favfolderoff classes based on the favorite state.
                    ezfpImageTemp.Append("<img id='f" & catcnt & "_favback' class='ezfp-favfolderback ezfp-favfolder" & (If(ezfpCatFavIsVisible, "on", "off")) & "' src='../graphics/favorite-folder-selected.png'>")

                    ' A favorite's star is always visible with data-fav 1. Other stars are hidden
                    ' with data-fav 0, and the hover script shows them only while the pointer is
                    ' over the tile.
                    If ezfpCatFavIsVisible Then
                        ezfpImageTemp.Append("<span class='ezfp-fav-on ezfp-fav ezfp-tgfav glyphicon glyphicon-star' title='remove from favorites' data-fav='1' id='f" & catcnt & "_fav'></span>")
                    Else
                        ezfpImageTemp.Append("<span class='ezfp-fav-off ezfp-fav ezfp-tgfav glyphicon glyphicon-star' style='display:none;' title='add to favorites' data-fav='0' id='f" & catcnt & "_fav'></span> ")
                    End If

                    ezfpImageTemp.Append("<div id='" & escapedCategoryName & "_container' class='main-ezfpimagefolder f" & catcnt & "_container" & If(ezfpCatFavIsVisible, " ezfp-fav-container", "") & "' style='width:" & thumbWidth & "px; height:" & thumbHeight & "px;'>")
                    ' This test must run on the raw thumb value before it is turned into a URL
                    ' below. Without a thumb, the placeholder is centred: a 200px box and a 120px
                    ' image give left (200-120)/2 = 40px. CInt rounds half to even, so 40.5
                    ' becomes 40. With a thumb, the image is clipped to a rect and shifted by the
                    ' increases to show its centre.
                    If thumb.Trim.Length = 0 Then
                        ezfpImageTemp.Append("<div id='" & escapedCategoryName & "_imgdiv' style='position:absolute; top:" & CInt((thumbHeight - newHeight) / 2) & "px; left:" & CInt((thumbWidth - newWidth) / 2) & "px;'>")
                    Else
                        ezfpImageTemp.Append("<div id='" & escapedCategoryName & "_imgdiv' style='position:absolute; clip:rect(" & y & "px " & clipRight & "px " & clipBottom & "px " & clipLeft & "px); top:" & -fIncrease & "px; left:" & -hIncrease & "px;'>") 'centered
                    End If

                    ' The empty placeholder is a relative graphics path, while real thumbnails get
                    ' the thumbnail URI folder prefix.
                    If thumb = "" Then
                        thumb = "../graphics/empty-folder.png"
                    Else
                        thumb = ezfpImageThumbURIFolder & thumb
                    End If
                    originalImagePath = thumb
                    ' The category name is HTML encoded in the title attribute so quotes or angle
                    ' brackets in a name cannot break the markup.
                    ezfpImageTemp.Append("<IMG id='" & escapedCategoryName & "_img' class=""ezfp-hover-image"" style=""width:" & newWidth & "px; height:" & newHeight & "px; vertical-align: bottom;"" src=""" & originalImagePath & """ title=""show " & WebUtility.HtmlEncode(category) & """>")

                    ezfpImageTemp.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='cat_" & catcnt & "_img_overlay'></div>")
                    ezfpImageTemp.Append("</div>") 'image div

                    ' doGetVideoCategoryStats fills fc with the count text for the category's
                    ' folders. The count span is initially shown only when the category counts
                    ' setting is checked.
                    Dim fc As String = ""
                    Dim ismg As Boolean = False
                    doGetVideoCategoryStats(fc, ismg, ezfpthumb, catcnt, _category.Value)
                    ezfpImageTemp.Append("<span class='ezfpmediacount ezfp-image-count' style='display:" & If(frmSettings.chkShowVideoCategoryCounts.Checked, "inline", "none") & ";' id='cat_" & catcnt & "_cnt'>")
                    ezfpImageTemp.Append(formatMediaCount(fc, mediaTypes.movie))
                    ezfpImageTemp.Append("</span>")

                    ezfpImageTemp.Append("<div class='ezfp-btband' id='c" & catcnt & "_div_band'>")
                    ezfpImageTemp.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='c" & catcnt & "_div'>")
                    ezfpImageTemp.Append("<span title='show category info, add tags' class='glyphicons glyphicons-info-sign cimg ezfpcategoryinfo ezfp-options-icon-r'></span>")
                    ' The show-all icon is added only when the count text mentions folders.
                    If showFolderShowAllIcon(fc) Then
                        ezfpImageTemp.Append("<span title='show all videos' class='glyphicons glyphicons-search cimg ezfpshowall'></span>")
                    End If
                    ezfpImageTemp.Append("</span>")
                    ezfpImageTemp.Append("</div>")

                    ' The overlay title uses the encoded name, because addHoverOverlay inserts
                    ' title text without encoding.
                    ezfpImageTemp.Append(addHoverOverlay("view " & WebUtility.HtmlEncode(category)))

                    ezfpImageTemp.Append("</div>") 'image overlay
                    ezfpImageTemp.Append("</div>") 'folder div close
                    ezfpImageTemp.Append("</div>") 'end overlay wrapper
                    ezfpImageTemp.Append("</div>") 'end overlay wrapper
                    ' The name label is 30px wider than the tile; for example, a 200px thumb gives
                    ' 230px. Its ezfp-editable class is what the editable field events attach to.
                    ezfpImageTemp.Append("<div id=""cn" & catcnt & """ class=""ezfpcategoryname ezfp-editable"" style=""width:" & thumbWidth + 30 & "px;"" data-catnum=""" & catcnt & """>" & WebUtility.HtmlEncode(category) & "</div>")
                    ezfpImageTemp.Append("</div>") 'end category div
                Next
                ezfpImageTemp.Append("</div>") 'end container
                ezfpImageTemp.Append("</div>") 'end maincontainer

                ezfpImageTemp.Append("<script type='text/javascript'>")
                ' resizeMe is defined only when smooth scrolling is on, since it resizes the
                ' nicescroll bar on the main container.
                If frmSettings.chkSmoothScrolling.Checked Then
                    ezfpImageTemp.Append("        function resizeMe(){ ")
                    ezfpImageTemp.Append("         $('#maincontainer').getNiceScroll().resize();")
                    ezfpImageTemp.Append("        } ")
                End If
                doAddResizeEvent(ezfpImageTemp, True, True, True)
                ' isotope calls doLayoutComplete after each layout so the scroll bar matches the
                ' new content height.
                ezfpImageTemp.Append("function doLayoutComplete(){ ")
                If frmSettings.chkSmoothScrolling.Checked Then
                    ezfpImageTemp.Append("  $('#maincontainer').getNiceScroll().resize();")
                End If
                ezfpImageTemp.Append("}")
                ' A plain tile click sends mode 2 to the host. Other codes used below: 1 for
                ' right-click and 9 for the selection checkbox. doVideoCategoryOptions gets 4 on
                ' hover, 3 on an image click, 1 for info and 5 for show all.
                ezfpImageTemp.Append("function doSelectCategory(ezfpcatnum){ ")
                ezfpImageTemp.Append("  window.external.doSelectVideoCategory(ezfpcatnum, 2);")
                ezfpImageTemp.Append("}")
                ' Lays tiles out as a masonry grid with 10px columns. Position data is enabled on
                ' each item.
                ezfpImageTemp.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true}); ")
                ezfpImageTemp.Append("$(document).ready(function() { ")

                ' A second layout runs one second after the document is ready.
                ezfpImageTemp.Append(" setTimeout(function(){ ")
                ezfpImageTemp.Append(" $('#container').isotope('reLayout'); ")
                ezfpImageTemp.Append(" }, 1000);")

                doAddSelectable(ezfpImageTemp, mediaTypes.videocategory, True)
                doAddEditableFieldEvents(ezfpImageTemp, 0, True)
                doAddVideoPageMenuClickEventHandlers(ezfpImageTemp, True)
                doAddHeaderMenuEvents(ezfpImageTemp, True)
                If frmSettings.chkSmoothScrolling.Checked = True Then
                    addNiceScrollParams(ezfpImageTemp, "#maincontainer", True, False, False, -1, 10000, -1, "")

                End If
                ' The handlers that follow form one chained delegated .on sequence on body, so
                ' they also cover tiles isotope moves. Each "}).on(" fragment closes the previous
                ' handler and opens the next one.
                ezfpImageTemp.Append("  $('body').disableSelection();")
                ezfpImageTemp.Append("  $('body').on('mouseleave', 'div.ezfpcategory', function(){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
                ezfpImageTemp.Append("      $('#c' + ezfpcatnum + '_div_band').css('display','none'); ")
                ' With counts hidden by the setting, the count appears on hover and disappears on
                ' leave. With counts shown, only its background changes.
                If frmSettings.chkShowVideoCategoryCounts.Checked = False Then ezfpImageTemp.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('display', 'none');  ")

                ezfpImageTemp.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('background', 'url(../graphics/black75.png)');  ")
                ezfpImageTemp.Append("      if($('#f' + ezfpcatnum + '_fav').attr('data-fav') == '0'){$('#f' + ezfpcatnum + '_fav').css('display','none');}")
                ezfpImageTemp.Append("  }).on('mouseenter', 'div.ezfpcategory', function(){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
                ezfpImageTemp.Append("      $('#c' + ezfpcatnum + '_div_band').css('display','inline'); ")
                ezfpImageTemp.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('background', 'none');  ")
                If frmSettings.chkShowVideoCategoryCounts.Checked = False Then ezfpImageTemp.Append("      $('#cat_' + ezfpcatnum + '_cnt').css('display', 'inline');  ")

                ezfpImageTemp.Append("      if($('#f' + ezfpcatnum + '_fav').attr('data-fav') == '0'){$('#f' + ezfpcatnum + '_fav').css('display','inline');}")
                ezfpImageTemp.Append("      window.external.doVideoCategoryOptions(4, ezfpcatnum); ")
                ' This inserted fragment closes the mouseenter handler and opens a checkbox click
                ' handler whose body has no closing brace. The "})" at the start of the next line
                ' closes it, so this append must stay immediately before that line.
                ezfpImageTemp.Append(addSelectionCheckboxClickEvent("      window.external.doSelectVideoCategory($(this).parents('div.hvitem').last().attr('data-catnum'), 9);"))
                ezfpImageTemp.Append("}).on('click', 'div.ezfpcategory', function(e){ ")
                ezfpImageTemp.Append("      doSelectCategory($(this).attr('data-catnum')); ")
                ' The right-click handler stops propagation so an outer tile does not also receive
                ' the event.
                ezfpImageTemp.Append("}).on('contextmenu', 'div.ezfpcategory', function(e){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).attr('data-catnum'); ")
                ezfpImageTemp.Append("      window.external.doSelectVideoCategory(ezfpcatnum, 1);")
                ezfpImageTemp.Append("      e.stopPropagation(); ")
                ezfpImageTemp.Append("}).on('click', 'span.ezfp-tgfav', function(e){ ")
                ' Favorite toggling is ignored while Ctrl or Shift is held.
                ' parents('div.hvitem').last() picks the outermost tile ancestor.
                ezfpImageTemp.Append("  if (!e.ctrlKey && !e.shiftKey){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum'); ")
                ezfpImageTemp.Append("      window.external.doToggleCategoryFavorites(ezfpcatnum);")
                ezfpImageTemp.Append("  } ")
                ' Clicks on the image or the overlay stop propagation, so the tile's own click
                ' with mode 2 does not also fire.
                ezfpImageTemp.Append("  }).on('click', 'img.ezfp-hover-image, span.ezfp-hover-overlay', function(e){ ")
                ezfpImageTemp.Append("      if (!e.ctrlKey && !e.shiftKey){ ")
                ezfpImageTemp.Append("          var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
                ezfpImageTemp.Append("          window.external.doVideoCategoryOptions(3, ezfpcatnum); ")
                ezfpImageTemp.Append("          e.stopPropagation(); ")
                ezfpImageTemp.Append("      } ")
                ezfpImageTemp.Append("  }).on('click', '.ezfpcategoryinfo', function(e){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
                ezfpImageTemp.Append("      window.external.doVideoCategoryOptions(1, ezfpcatnum); ")
                ezfpImageTemp.Append("  }).on('click', '.ezfpshowall', function(e){ ")
                ezfpImageTemp.Append("      var ezfpcatnum = $(this).parents('div.ezfpcategory').last().attr('data-catnum'); ")
                ezfpImageTemp.Append("      window.external.doVideoCategoryOptions(5, ezfpcatnum); ")
                ezfpImageTemp.Append("      e.stopPropagation(); ")
                ezfpImageTemp.Append("  }); ")
                ezfpImageTemp.Append("});")

                ezfpImageTemp.Append("</script>")
                ezfpImageTemp.Append("</BODY></HTML>")
            Else
                ' With no categories, or before the first-time flow is done, the page is the
                ' new-user wizard when IsNewUserWizard reports it, and the blank search results
                ' otherwise.
                Dim param As String = "1"
                If IsNewUserWizard(0, param) Then
                    ezfpImageTemp.Append(doGenerateNewUserWizardPage(0, param))
                Else
                    ezfpImageTemp.Append(doGenerateBlankSearchResults(0, param))
                End If

            End If

            ' The mask targets WebBrowser3 if it is visible, otherwise WebBrowser1. Its last
            ' argument is 0 when hasError is set or the previous page index was 0, and 1
            ' otherwise.
            Call doMaskDisplayForNavigate(If(WebBrowser3.Visible, WebBrowser3, WebBrowser1), Me.pnlVideoWeb, Me, Me.swipeVideoWeb, If((hasError Or iLastVideoPage = 0), 0, 1))

            WebBrowser3.Visible = False
            ' The page is written to a fixed file in the local temp folder and the browser is
            ' navigated to it, so each call overwrites the previous copy.
            QuickWriteFile(LocalAppDataTempFolder & "\videolibrary.htm", ezfpImageTemp.ToString, False, False)

            ' The loop pumps events until bWebWait is cleared or elapsedTime exceeds 4 after the
            ' timer is reset here, so the method returns even if the cleared flag never arrives.
            Call elapsedTimerInit()
            bWebWait = True
            Call wNav(LocalAppDataTempFolder & "\" & "videolibrary.htm")
            While bWebWait = True
                If elapsedTime() > 4 Then
                    Exit While
                End If
                DoEvents(False)
            End While
            Me.Refresh()
            ' The show scenes navigation is turned off after the page loads, and the please wait
            ' status is cleared last.
            Call doToggleShowingScenesPanel(True) 'turn off show scenes nav
            ezfpImageTemp = Nothing
            displayStatus("", False, -1, False)
        End If
    End Sub

#End Region


#Region "functions"

    ''' <summary>
    ''' Returns an empty span that acts as the selection checkbox. A non-empty addClass gets a
    ''' leading space, so "big" gives class "ezfp-selection-option big". The title is inserted
    ''' without encoding.
    ''' </summary>
    Private Function addSelectionCheckbox(Optional ByVal addClass As String = "", Optional title As String = "toggle selection") As String
        Dim res As New StringBuilder
        If addClass.Length > 0 Then addClass = " " & addClass
        res.Append("<span class=""ezfp-selection-option" & addClass & """ title=""" & title & """>")
        res.Append("</span>")
        Return res.ToString
    End Function

    ''' <summary>
    ''' ID and title attributes appear only when non-empty, and _transparent adds the
    ''' ezfp-hover-overlay-t class. For example, title "view Drama" with no ID gives a span with
    ''' class ezfp-hover-overlay and that title. Callers must encode the title.
    ''' </summary>
    Private Function addHoverOverlay(Optional ByVal title As String = "", Optional ByVal _transparent As Boolean = False, Optional ByVal ID As String = "") As String
        Return "<span " & (If(ID.Length > 0, "ID=""" & ID & """ ", "")) & "class=""ezfp-hover-overlay" & If(_transparent, " ezfp-hover-overlay-t", "") & """" & (If(title.Length > 0, " title=""" & title & """", "")) & "></span>"
    End Function

    ''' <summary>
    ''' Returns a fragment that starts with "}).on(" and ends without a closing brace. It is only
    ''' valid inside a chained handler sequence, where the next appended "})" closes it.
    ''' </summary>
    Private Function addSelectionCheckboxClickEvent(clickEvent As String) As String
        Dim res As New StringBuilder
        res.Append("}).on('click', 'span.ezfp-selection-option', function(e){ ")
        res.Append(clickEvent)
        res.Append("      e.stopPropagation(); ")
        Return res.ToString
    End Function

    ''' <summary>
    ''' Builds the folder-open drill icon span. additionaldata is appended raw as extra attributes
    ''' after the optional title.
    ''' </summary>
    Private Function addDrillIntoCategoryFolderIcon(ByVal id As String, Optional ByVal tooltip As String = "", Optional ByVal additionaldata As String = "") As String
        Return "<span class=""ezfp-centerme ezfp-drill glyphicon glyphicon-folder-open"" id=""" & id & """" & If(tooltip.Length > 0, " title=""" & tooltip & """", "") & If(additionaldata.Length > 0, " " & additionaldata, "") & "></span>"
    End Function

    ''' <summary>
    ''' The Contains test is case-sensitive, so "3 folders" returns True while "Folder" returns
    ''' False.
    ''' </summary>
    Private Function showFolderShowAllIcon(fcount As String) As Boolean
        If fcount.Contains("folder") Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
