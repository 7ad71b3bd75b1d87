' Builds HTML and JavaScript text for the form's embedded browser page by appending to a
' caller-supplied StringBuilder. The add menu picks one context-specific entry from the current
' video or picture page, the navigation stack and the favorite flags, then adds fixed Category,
' Folder and download-from-URL entries. Each entry calls back into the host through
' window.external with a numeric code. The emitted script opens and closes header dropdowns on
' hover timers that share the variables menutmr and ezfphovermenu. The quick-search header cell is
' filled from the search form's keyword box, or from saved tag keywords when that box is empty.
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions

Imports Newtonsoft.Json.Linq

Imports System.IO

Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Writes one ordered list: mediatype 2 (videos) or 3 (pictures) fills it, and any other value
    ''' gives an empty list. bDefaultToCategory decides whether one context-specific entry goes
    ''' above the Category and Folder entries, which are always added.
    ''' </summary>
    Public Sub buildAddMenu(ByRef vPageHTML As System.Text.StringBuilder, mediatype As Integer)
        ' Starts True, so a page value not matched below shows only the fixed entries.
        Dim bDefaultToCategory As Boolean = True

        vPageHTML.Append("<ol class=""mnucc"">")
        Select Case mediatype
            Case Is = 2 'videos
                ' Page 1 gets an extra entry unless favorite folders are shown. Page 2 gets one
                ' only when EZFPCurrentMediaInfo_Videos holds exactly one item. Page 3 gets one
                ' only for a named tag category.
                Select Case iVideoPage
                    Case 0
                        bDefaultToCategory = True
                    Case 1
                        If Not bViewingVideoFavoriteFolders Then bDefaultToCategory = False
                    Case 2
                        If EZFPCurrentMediaInfo_Videos.Count = 1 Then bDefaultToCategory = False
                    Case 3
                        'is this a tag category?
                        Dim thiscategory As String = getTagCategoryByIdx(g_VideoTagCategoryidx)
                        ' The recent-tags name is accepted both as the constant and with its < and
                        ' > characters removed, so either spelling of the category counts as
                        ' recent.
                        If (thiscategory = EZFP_UNCATEGORIZED_TAGS OrElse thiscategory = EZFP_RECENT_TAGS OrElse thiscategory = EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Then
                            'recent or uncategorized so allow add category
                            bDefaultToCategory = True
                        Else
                            bDefaultToCategory = False
                        End If
                End Select
                If Not bDefaultToCategory Then
                    Select Case iVideoPage
                        Case 1
                            ' More than one entry on the navigation stack means a folder below the
                            ' root is open, and the last entry is the current folder. If that
                            ' folder no longer exists on disk, Exit Select leaves the inner Select
                            ' with no context entry at all.
                            If vidnavigationObj.Count > 1 Then
                                If Not IO.Directory.Exists(vidnavigationObj(vidnavigationObj.Count - 1).fpath) Then Exit Select
                                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(45);"">")
                                ' DirectoryInfo.Name gives only the last path segment, so a
                                ' current folder of C:\Media\Clips is labelled "Create new folder
                                ' in Clips". The name is HTML-encoded before insertion.
                                vPageHTML.Append("<span class=""mnut"">Create new folder in " & System.Net.WebUtility.HtmlEncode(New System.IO.DirectoryInfo(vidnavigationObj(vidnavigationObj.Count - 1).fpath).Name) & "</span>")
                                vPageHTML.Append("</li>")
                                vPageHTML.Append(doAddMenuSpacer())
                                ' Exit Select here stops the create-folder case from also adding
                                ' the "Add folder to category" entry below.
                                Exit Select
                            End If
                            ' Reached when the stack holds one entry or none, so the entry offers
                            ' to add a folder to the current category instead.
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(39);"">")
                            vPageHTML.Append("<span class=""mnut"">Add folder to category <b>" & currentvnavData.category & "</b></span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                        Case 2
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(40);"">")
                            vPageHTML.Append("<span class=""mnut"">File</span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                        Case 3
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(46);"">")
                            ' The tag category name is passed through encodeHTML before it goes
                            ' into the bold label.
                            vPageHTML.Append("<span class=""mnut"">Add tag to <b>" & encodeHTML(getTagCategoryByIdx(g_VideoTagCategoryidx)) & "</b></span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                    End Select
                End If

                ' The fixed entries follow whatever context entry was added, then a spacer and the
                ' download entry for the same media type.
                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(34);"">")
                vPageHTML.Append("<span class=""mnut"">Category</span>")
                vPageHTML.Append("</li>")
                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(22);"">")
                vPageHTML.Append("<span class=""mnut"">Folder</span>")
                vPageHTML.Append("</li>")
                vPageHTML.Append(doAddMenuSpacer())
                doAddDownloadURLToAddMenu(mediatype, vPageHTML)

            Case Is = 3 ' Pictures
                Select Case iImagePage
                    Case IMAGE_PAGE_CATEGORIES
                        bDefaultToCategory = True
                    Case IMAGE_PAGE_FOLDERS
                        ' On the folders page, the context entry appears only when neither
                        ' favorite folders nor quick-access folders are being viewed.
                        If Not bViewingImageFavoriteFolders And Not bViewingImageQuickAccessFolders Then bDefaultToCategory = False
                    Case IMAGE_PAGE_IMAGES
                        ' On the images page, a File entry needs image refresh to be allowed and
                        ' favorites not to be the current view.
                        If bEZFPAllowImageRefresh And Not bViewingImageFavorites Then bDefaultToCategory = False
                    ' Tag page: the same recent/uncategorized rule as for videos, using the image
                    ' tag category index instead.
                    Case 3
                        Dim thiscategory As String = getTagCategoryByIdx(g_ImageTagCategoryidx)
                        If (thiscategory = EZFP_UNCATEGORIZED_TAGS OrElse thiscategory = EZFP_RECENT_TAGS OrElse thiscategory = EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Then
                            'recent or uncategorized so allow add category
                            bDefaultToCategory = True
                        Else
                            bDefaultToCategory = False
                        End If
                End Select
                If Not bDefaultToCategory Then
                    Select Case iImagePage
                        Case IMAGE_PAGE_FOLDERS
                            ' Same stack rule as for videos, but picture entries call
                            ' doPictureOptions. Its codes differ from the video ones for
                            ' create-folder (36 vs 45), add-to-category (23 vs 39) and Category
                            ' (28 vs 34).
                            If imgnavigationObj.Count > 1 Then
                                If Not IO.Directory.Exists(imgnavigationObj(imgnavigationObj.Count - 1).fpath) Then Exit Select
                                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(36);"">")
                                vPageHTML.Append("<span class=""mnut"">Create new folder in " & System.Net.WebUtility.HtmlEncode(New System.IO.DirectoryInfo(imgnavigationObj(imgnavigationObj.Count - 1).fpath).Name) & "</span>")
                                vPageHTML.Append("</li>")
                                vPageHTML.Append(doAddMenuSpacer())
                                Exit Select
                            End If
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(23);"">")
                            vPageHTML.Append("<span class=""mnut"">Add folder to category <b>" & currentinavData.category & "</b></span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                        Case IMAGE_PAGE_IMAGES
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(40);"">")
                            vPageHTML.Append("<span class=""mnut"">File</span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                        Case 3
                            vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(46);"">")
                            vPageHTML.Append("<span class=""mnut"">Add tag to <b>" & encodeHTML(getTagCategoryByIdx(g_ImageTagCategoryidx)) & "</b></span>")
                            vPageHTML.Append("</li>")
                            vPageHTML.Append(doAddMenuSpacer())
                    End Select
                End If

                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(28);"">")
                vPageHTML.Append("<span class=""mnut"">Category</span>")
                vPageHTML.Append("</li>")
                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(22);"">")
                vPageHTML.Append("<span class=""mnut"">Folder</span>")
                vPageHTML.Append("</li>")
                vPageHTML.Append(doAddMenuSpacer())
                doAddDownloadURLToAddMenu(mediatype, vPageHTML)
        End Select
        vPageHTML.Append("</ol>")

    End Sub

    ''' <summary>
    ''' Appends one download-from-URL entry for mediatype 2 or 3 and nothing for any other value. It
    ''' must be called while buildAddMenu's list is still open so the item lands inside it.
    ''' </summary>
    Private Sub doAddDownloadURLToAddMenu(ByRef mediatype As Integer, ByRef vPageHTML As System.Text.StringBuilder)
        Dim ytdl As String = ""
        Select Case mediatype
            Case Is = 2 'videos
                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doMovieNavigate(41);"">")
                vPageHTML.Append("<span class=""mnut"">" & ytdl & "Download video from url</span>")
                vPageHTML.Append("</li>")
            Case Is = 3 'pictures
                vPageHTML.Append("<li class=""mnutc ezfpaddmenu"" onclick=""window.external.doPictureOptions(41);"">")
                vPageHTML.Append("<span class=""mnut"">" & ytdl & "Download image from url</span>")
                vPageHTML.Append("</li>")
        End Select


    End Sub
    ''' <summary>
    ''' Emits script statements only, with no script tag, so the caller must place them inside a
    ''' script element. A header's mouseenter sets ezfphovermenu to 1 and schedules ShowMenu after
    ''' 250 ms. mouseleave cancels that pending open if it has not fired yet, and otherwise
    ''' schedules HideMenu.
    ''' </summary>
    Private Sub doAddMenuJavascript(ByRef vPageHTML As System.Text.StringBuilder, Optional isVideoFavorite As Boolean = False)
        vPageHTML.Append("var ezfp_menu_click_event = false; ")
        vPageHTML.Append("$(document).ready(function() { ")
        vPageHTML.Append("$('.ezfpmenuheader').mouseenter(function(event) { ")
        vPageHTML.Append("  ezfphovermenu = 1;")
        vPageHTML.Append("  var id = this.id; ")
        vPageHTML.Append("  menutmr = setTimeout(function(){ ")
        vPageHTML.Append("      ShowMenu(id); ")
        vPageHTML.Append("  }, 250);")
        vPageHTML.Append("});")
        vPageHTML.Append("$('.ezfpmenuheader').mouseleave(function(event) { ")
        vPageHTML.Append("  if(ezfphovermenu == 1){ ")
        vPageHTML.Append("      ezfpClearMenuTimer();")
        vPageHTML.Append("  } else { ")
        vPageHTML.Append("      HideMenu(this.id);")
        vPageHTML.Append("  } ")
        vPageHTML.Append("});")
        vPageHTML.Append("  }); ")

        ' The overlay variables are declared only when the setting is checked. The checks before
        ' HideMenu's and ShowMenu's overlay code read the same checkbox and must stay in step with
        ' this one, or the script would use undeclared names.
        If My.Forms.frmSettings.chkShowMenuBackgroundOverlay.Checked = True Then
            vPageHTML.Append("var backgroundfadetmr;")
            vPageHTML.Append("var backgroundfade = 0;")
        End If
        vPageHTML.Append("var menutmr;")
        vPageHTML.Append("var ezfphovermenu = 0;")

        ' When the options icon exists and is on screen and the toggle shows the left chevron, the
        ' toggle is hidden. When the icon is off screen the toggle is shown so the toolbar can
        ' still be reached.
        vPageHTML.Append("function toggleExpandHeaderToolbar(){ ")
        vPageHTML.Append("if ( $('#ezfpoptionsimgicon').length ) {")
        vPageHTML.Append("  if ( isElementInViewport($('#ezfpoptionsimgicon')) ) { ")
        vPageHTML.Append("   if( $('#ezfp-toggle-header').hasClass('glyphicon-chevron-left')){ ")
        vPageHTML.Append("      $('#ezfp-toggle-header-div').hide() ")
        vPageHTML.Append("   } ")
        vPageHTML.Append("  } else { ")
        vPageHTML.Append("      $('#ezfp-toggle-header-div').show();")
        vPageHTML.Append("  }")
        vPageHTML.Append("}")
        vPageHTML.Append("}")

        ' The visibility of #searchmenu serves as the expanded/collapsed state. Collapsing hides
        ' the menus and slides the toggle leftward, with p measured from the first element present
        ' among sort menu, page-view menu and options icon. Example: window 1200 wide and sort
        ' menu at left 900 gives right 300px; with only the options icon at 1000, p is 1200 - 990
        ' = 210.
        vPageHTML.Append("function toggleImageHeaderToolbar(){ ")
        vPageHTML.Append("if ($('#searchmenu').is(" & Chr(34) & ":visible" & Chr(34) & ")){ ")
        vPageHTML.Append("  $('#ezfp-toggle-header').removeClass('glyphicon-chevron-left').addClass('glyphicon-chevron-right'); ")
        vPageHTML.Append("  $('#slideshowmenu').hide(); $('#tagmenu').hide(); $('#searchmenu').hide();")
        vPageHTML.Append("  var p = 0; ")
        vPageHTML.Append("if ( $('#sortmenu').length ) {")
        vPageHTML.Append("  p = $(window).width() - $('#sortmenu').position().left; ")
        vPageHTML.Append("} else if ( $('#pageviewmenu').length ) {")
        vPageHTML.Append("  p = $(window).width() - $('#pageviewmenu').position().left; ")
        vPageHTML.Append("} else if ( $('#ezfpoptionsimgicon').length ) {")
        vPageHTML.Append("  p = $(window).width() - ($('#ezfpoptionsimgicon').position().left - 10); ")
        vPageHTML.Append("} ")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').animate({'right':p + 'px'}, 'fast');")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').attr('title', 'collapse'); ")
        vPageHTML.Append("} else { ")
        vPageHTML.Append("  $('#ezfp-toggle-header').removeClass('glyphicon-chevron-right').addClass('glyphicon-chevron-left'); ")
        ' Expanding animates the toggle back to the right edge and only then calls
        ' toggleExpandHeaderToolbar, so the viewport check sees the final layout.
        vPageHTML.Append("  $('#ezfp-toggle-header-div').animate({'right':'0px'}, {duration:'fast', complete: function() {toggleExpandHeaderToolbar();} });")
        vPageHTML.Append("  $('#slideshowmenu').show(); $('#tagmenu').show(); $('#searchmenu').show();")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').attr('title', 'expand'); ")
        vPageHTML.Append("} ")
        vPageHTML.Append("}")


        ' Same logic as the image version, but it also hides and shows the watch-later,
        ' recently-watched and playlist menus.
        vPageHTML.Append("function toggleVideoHeaderToolbar(){ ")
        vPageHTML.Append("if ($('#searchmenu').is(" & Chr(34) & ":visible" & Chr(34) & ")){ ")
        vPageHTML.Append("  $('#ezfp-toggle-header').removeClass('glyphicon-chevron-left').addClass('glyphicon-chevron-right'); ")
        vPageHTML.Append("  $('#watchlatermenu').hide(); $('#recentlywatchedmenu').hide(); $('#playlistmenu').hide(); $('#tagmenu').hide(); $('#searchmenu').hide();")
        vPageHTML.Append("  var p = 0; ")
        vPageHTML.Append("if ( $('#sortmenu').length ) {")
        vPageHTML.Append("  p = $(window).width() - $('#sortmenu').position().left; ")
        vPageHTML.Append("} else if ( $('#pageviewmenu').length ) {")
        vPageHTML.Append("  p = $(window).width() - $('#pageviewmenu').position().left; ")
        vPageHTML.Append("} else if ( $('#ezfpoptionsimgicon').length ) {")
        vPageHTML.Append("  p = $(window).width() - ($('#ezfpoptionsimgicon').position().left - 10); ")
        vPageHTML.Append("} ")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').animate({'right':p + 'px'}, 'fast');")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').attr('title', 'collapse'); ")
        vPageHTML.Append("} else { ")
        vPageHTML.Append("  $('#ezfp-toggle-header').removeClass('glyphicon-chevron-right').addClass('glyphicon-chevron-left'); ")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').animate({'right':'0px'}, {duration:'fast', complete: function() {toggleExpandHeaderToolbar();} });")
        vPageHTML.Append("  $('#watchlatermenu').show(); $('#recentlywatchedmenu').show(); $('#playlistmenu').show(); $('#tagmenu').show(); $('#searchmenu').show();")
        vPageHTML.Append("  $('#ezfp-toggle-header-div').attr('title', 'expand'); ")
        vPageHTML.Append("} ")
        vPageHTML.Append("}")

        vPageHTML.Append("function getQuickSearchKeyword() {")
        ' Placeholder text is chosen when the page is built, from the form's mediaType. A field
        ' whose value equals that text makes the function return the '[ezfpnovalue]' sentinel
        ' instead of the text.
        vPageHTML.Append(" if (document.getElementById(""quicksearch"").value == '" & IIf(mediaType = mediaTypes.movies, "Search videos", "Search images") & "') ")
        vPageHTML.Append("  return '[ezfpnovalue]'; ")
        vPageHTML.Append(" else ")
        vPageHTML.Append("  return document.getElementById(""quicksearch"").value; ")
        vPageHTML.Append("} ")

        vPageHTML.Append("function HideQuickSearchList() { ")
        vPageHTML.Append("document.getElementById('quicksearchmenudiv').style.display = 'none'; ")
        vPageHTML.Append("} ")
        ' Sums offsetLeft plus clientLeft, and the top equivalents, up the offsetParent chain,
        ' then adds the document scroll offsets, giving page coordinates.
        vPageHTML.Append("function getPosition(element) {var xPosition = 0;    var yPosition = 0;      while(element) {        xPosition += (element.offsetLeft + element.clientLeft); yPosition += (element.offsetTop + element.clientTop);        element = element.offsetParent;    }    yPosition += document.documentElement.scrollTop; xPosition += document.documentElement.scrollLeft; return { x: xPosition, y: yPosition };}")
        ' flag 1 hides every dropdown except the one named by id, and flag 0 hides all of them.
        ' The quick-search list div is always skipped, and the hover class is kept when the
        ' element with that id has ezfp-nohover.
        vPageHTML.Append("function hideAllMenus(id, flag) { ")
        vPageHTML.Append("  $('.ezfpmenuheader').each(function(){ if((this.id != id && flag == 1) || (flag == 0)){if(!$('#' + id).hasClass('ezfp-nohover')){ $(this).removeClass('ezfp-hover-menu'); }} }); ")

        vPageHTML.Append("  $('.ezfpmenudiv').each(function(){ if(((this.id != id && flag == 1) || (flag == 0)) && this.id != 'quicksearchmenudiv'){$(this).hide();}}); ")

        vPageHTML.Append("}")
        ' The hide is delayed 250 ms and stored in menutmr, the same timer used for opening, so
        ' ezfpClearMenuTimer cancels whichever was scheduled last.
        vPageHTML.Append("function HideMenu(id) { ")
        vPageHTML.Append("  menutmr = setTimeout(function(){ ")
        If My.Forms.frmSettings.chkShowMenuBackgroundOverlay.Checked = True Then
            ' The overlay fades out 200 ms later only if it was shown (backgroundfade 1); the flag
            ' then returns to 0 and the overlay is hidden.
            vPageHTML.Append("  if(backgroundfade == 1){backgroundfadetmr = setTimeout(function(){$('div.ezfpmenuoverlay').fadeTo('fast', 0, function() {backgroundfade = 0; $('div.ezfpmenuoverlay').hide();});}, 200);} ")
        End If
        ' Closing the playlist menu also tells the host to show a preview for an empty name.
        vPageHTML.Append("      if(id == 'playlistmenu'){window.external.doShowPlaylistPreview(" & Chr(34) & Chr(34) & ");} ")
        vPageHTML.Append("      hideAllMenus(id + 'div', 0); ")
        vPageHTML.Append("  }, 250);")
        vPageHTML.Append("}")
        ' Resetting ezfphovermenu to 0 marks the menu as opened, so the next mouseleave schedules
        ' HideMenu rather than only cancelling the timer.
        vPageHTML.Append("function ezfpClearMenuTimer() { ")
        vPageHTML.Append("  ezfphovermenu = 0;")
        vPageHTML.Append("  try{if(typeof menutmr !== " & Chr(34) & "undefined" & Chr(34) & "){clearTimeout(menutmr);}}catch(e){}")
        vPageHTML.Append("}")
        vPageHTML.Append("function ShowMenu(id) { ")
        If My.Forms.frmSettings.chkShowMenuBackgroundOverlay.Checked = True Then
            ' Cancels a pending overlay fade-out so the overlay does not vanish while a new menu
            ' opens, and fades it in only when it is not already shown.
            vPageHTML.Append(" try{if(typeof backgroundfadetmr !== " & Chr(34) & "undefined" & Chr(34) & "){clearTimeout(backgroundfadetmr);}}catch(e){} ")
            vPageHTML.Append("  if(backgroundfade == 0){$('div.ezfpmenuoverlay').fadeTo('fast', 1.0, function() {backgroundfade = 1;});} ")
        End If
        vPageHTML.Append("  ezfpClearMenuTimer();")
        vPageHTML.Append("  hideAllMenus(id + 'div', 1); ")
        vPageHTML.Append("  if ($('#ezfp-displayoptions-panel').length > 0){ezfpCloseDisplayOptionsPanel();}")
        vPageHTML.Append("  if(!$('#' + id).hasClass('ezfp-nohover')){ $('#' + id).addClass('ezfp-hover-menu'); } ")
        ' jQuery animations are switched off first and switched back on only in pages built with
        ' IEVersion above 7, so on older engines fadeIn shows the dropdown at once.
        vPageHTML.Append("  $.fx.off = true;")
        vPageHTML.Append("  if(document.getElementById(id + 'div')) { ")
        If IEVersion > 7 Then
            vPageHTML.Append("      $.fx.off = false;")
        End If
        vPageHTML.Append("      var menu = document.getElementById(id);")
        vPageHTML.Append("      var position = getPosition(menu);")
        vPageHTML.Append("      var dd = document.getElementById(id + 'div');")
        vPageHTML.Append("      $('#' + id + 'div').fadeIn(200);")
        vPageHTML.Append("      try{ ")
        vPageHTML.Append("          var npos; ")
        vPageHTML.Append("          if($('#' + id).hasClass('ezfp-nohover') || $('#' + id).hasClass('ezfpmenu-left')){ ")
        vPageHTML.Append("              npos = position.x;")
        vPageHTML.Append("          } else {")
        ' Centers the dropdown under its header. Example: header x 400 and width 80 with a
        ' dropdown 200 wide gives 400 + 40 - 100 + 1 = 341. A negative result is clamped to 5, and
        ' on an exception the left is x - 30.
        vPageHTML.Append("              npos = ((position.x + (menu.offsetWidth / 2)) - (dd.offsetWidth / 2) + 1);")
        vPageHTML.Append("          } ")
        vPageHTML.Append("          if (npos < 0){npos = 5;}")
        vPageHTML.Append("          dd.style.left = npos + 'px'; ")
        vPageHTML.Append("      }catch(e){dd.style.left = (position.x - 30) + 'px';}")
        ' Placed inside the block so its script runs only when the dropdown element exists.
        vPageHTML.Append(doAddMenuTopScript)
        vPageHTML.Append("  }")
        vPageHTML.Append("}")
    End Sub

    ''' <summary>
    ''' A null filter becomes an empty string before it is passed on with menu code 5.
    ''' </summary>
    Public Sub doShowQuickSearchMenu(filter As String)
        If IsNothing(filter) Then filter = ""
        showMenuMore(5, 0, 0, filter)
    End Sub

    ''' <summary>
    ''' Acts only when the mode string contains "3" and none of "1", "2" or "4", and only when
    ''' keywords exist. It then rebuilds the text from saved keywords, joined by a space when all
    ''' tags must match and by ", " otherwise. Example: "a" plus an exclude-marked "b" with
    ''' searchAllTags False gives "a, -b"; exact-marked values are wrapped in double quotes.
    ''' </summary>
    Private Sub doParseSearchTagsForQuickSearch(ByRef qsText As String, ByRef _ezfpQuickSearchMode As String, ByRef _searchkeywords As Dictionary(Of String, String), ByRef searchAllTags As Boolean)
        If _ezfpQuickSearchMode.Contains("3") And Not _ezfpQuickSearchMode.Contains("1") And Not _ezfpQuickSearchMode.Contains("2") And Not _ezfpQuickSearchMode.Contains("4") Then
            If _searchkeywords.Count > 0 Then
                For Each kvp As KeyValuePair(Of String, String) In _searchkeywords
                    Dim nxt As String = kvp.Value
                    If qsText.Length > 0 Then qsText = qsText & If(searchAllTags, " ", ", ")
                    ' The exact check runs before the exclude check, so a value carrying both
                    ' markers comes out as -"x", with the minus outside the quotes.
                    nxt = If(nxt.Contains(EZFP_EXACT_TAG), Chr(34) & nxt & Chr(34), nxt).Replace(EZFP_EXACT_TAG, "")
                    nxt = If(nxt.Contains(EZFP_EXCLUDE_TAG), "-" & nxt, nxt).Replace(EZFP_EXCLUDE_TAG, "")
                    qsText = qsText & nxt
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' mType 0 builds the videos cell and 1 the images cell, choosing the matching keyword box,
    ''' all-tags option, mode string and keyword dictionary. The save and clear icons are shown only
    ''' while search criteria are active, whatever the caller passes in.
    ''' </summary>
    Private Sub addQuickSearchMenuToHeader(ByRef vPageHTML As System.Text.StringBuilder, mType As Integer, ByRef addClearFilter As String, showSaveIcon As Boolean, Optional showClearIcon As Boolean = True)
        Dim _tbox As ComboBox = If(mType = 0, My.Forms.VideoSearch.cmboKeyword, My.Forms.VideoSearch.cmboKeyword1)
        Dim searchALLTags As Boolean = If(mType = 0, My.Forms.VideoSearch.rbSearchCriteria2.Checked, My.Forms.VideoSearch.rbSearchPicCriteria2.Checked)
        ' The If coalesce turns a Nothing Text into an empty string, so the Length checks below
        ' cannot fail.
        Dim quicksearchkeyword As String = If(_tbox.Text, "")
        ' Only an empty keyword box falls back to text rebuilt from saved tag keywords; typed text
        ' always wins.
        If quicksearchkeyword.Length = 0 Then
            Select Case mType
                Case Is = 0 'csrch
                    doParseSearchTagsForQuickSearch(quicksearchkeyword, ezfpQuickSearchModeVideos, g_movieSearchKeywords, searchALLTags)
                Case Is = 1 'pics
                    doParseSearchTagsForQuickSearch(quicksearchkeyword, ezfpQuickSearchModeImages, g_pictureSearchKeywords, searchALLTags)
            End Select
        End If

        ' A non-empty keyword switches the buttons to the highlighted style. Example: "cat" gives
        ' input-group-control-highlight.
        Dim _btnHighlightClass As String = "input-group-control" & If(quicksearchkeyword.Length = 0, "", "-highlight")
        Select Case mType
            Case Is = 0
                ' The Then branch is empty on purpose; only the Else matters. With no criteria,
                ' saved search or duplicate/inaccessible scan, both icons are suppressed.
                If bHasVideoSearchCriteria Or g_MovieSavedSearch.Length > 0 Or bFindVidDuplicates Or bFindVidInaccessible Then
                Else
                    showSaveIcon = False
                    showClearIcon = False
                End If
            Case Is = 1
                If bHasPictureSearchCriteria Or g_PictureSavedSearch.Length > 0 Then
                Else
                    showSaveIcon = False
                    showClearIcon = False
                End If
        End Select

        vPageHTML.Append("<td id=""quicksearch-td"" style=""padding-left:0px !important; padding-right:0px !important; position:relative;"" class=""ezfp-header-cell-space"">")
        vPageHTML.Append("<div id=""quicksearchwrapper"" style=""margin-left:10px;"" class=""input-group""> ")
        If showSaveIcon Then vPageHTML.Append("      <span id=""ezfp-qs-save-btn"" style=""border-right:0px !important"" class=""input-group-addon " & _btnHighlightClass & " input-group-addon-sm glyphicon glyphicon-floppy-disk"" title=""Save search""></span> ")
        If showClearIcon Then vPageHTML.Append("      <span id=""ezfp-qs-clear-btn"" style=""border-right:0px !important"" class=""input-group-addon " & _btnHighlightClass & " input-group-addon-sm glyphicon glyphicon-remove-sign"" title=""Clear search""></span> ")


        ' Double quotes become &quot; so a quote in the keyword cannot end the value attribute
        ' early.
        vPageHTML.Append(" <input class=""typeahead input-ezfpquicksearch form-control " & If(quicksearchkeyword.Length = 0, "input-group-control", "form-control-highlight-sm") & """ placeholder=""" & IIf(mType = 0, "Search videos", "Search images") & """ value=""" & quicksearchkeyword.Replace(Chr(34), "&quot;") & """")
        ' The id quicksearch and the placeholder text match what getQuickSearchKeyword reads and
        ' compares in the emitted script.
        vPageHTML.Append(" id=""quicksearch"" name=""quicksearch"" data-provide=""typeahead"" autocomplete=""off"" type=""text"">")
        vPageHTML.Append("      <span id=""ezfp-qs-search-btn"" style=""border-left:0px !important;"" class=""input-group-addon " & _btnHighlightClass & " input-group-addon-sm glyphicon glyphicon-search"" title=""Search!""></span> ")
        vPageHTML.Append("      <span id=""ezfp-qs-adv-btn""  style=""border-left:0px !important;"" class=""input-group-addon " & _btnHighlightClass & " input-group-addon-sm glyphicon glyphicon-cog ezfp-inputbtn-rnd-right"" title=""Advanced search (Shift+S)""></span> ")
        ' The field selector carries the hidden class. Its button label comes from the current
        ' mode string, and its four links carry data-qs 1 to 4, the same digits the tag-only check
        ' looks for.
        vPageHTML.Append("<div class=""input-group-btn hidden"" id=""ezfp-qs-fields"" > ")
        vPageHTML.Append("                        <button id=""ezfp-dropdown-toggle"" type=""button"" class=""btn btn-default dropdown-toggle ezfp-dropdown-toggle"" data-toggle=""dropdown"" title=""Search fields"">" & If(mType = 0, doGetQuickSearchOptionsAsString(mType, ezfpQuickSearchModeVideos), doGetQuickSearchOptionsAsString(mType, ezfpQuickSearchModeImages)) & "<span style=""margin-left:5px;"" class=""caret""></span></button> ")
        vPageHTML.Append("                        <ul class=""dropdown-menu ezfp-dropdown-menu""> ")
        vPageHTML.Append("                            <li><a data-qs=""1"" href=""#"">" & doGetQuickSearchOptionParam(mType, 1) & doGetQuickSearchOptionSelected(mType, "1") & "</a></li> ")
        vPageHTML.Append("                            <li><a data-qs=""2"" href=""#"">" & doGetQuickSearchOptionParam(mType, 2) & doGetQuickSearchOptionSelected(mType, "2") & "</a></li> ")
        vPageHTML.Append("                            <li><a data-qs=""3"" href=""#"">" & doGetQuickSearchOptionParam(mType, 3) & doGetQuickSearchOptionSelected(mType, "3") & "</a></li> ")
        vPageHTML.Append("                            <li><a data-qs=""4"" href=""#"">" & doGetQuickSearchOptionParam(mType, 4) & doGetQuickSearchOptionSelected(mType, "4") & "</a></li> ")
        vPageHTML.Append("                        </ul> ")
        vPageHTML.Append("</div> ")
        ' The help button is emitted with the hidden class, so it takes no space unless script
        ' removes that class.
        vPageHTML.Append("      <span id=""ezfp-qs-help-btn""  style=""border-left:0px !important;"" class=""hidden input-group-addon " & _btnHighlightClass & " input-group-addon-sm glyphicon glyphicon-question-sign"" title=""Help""></span> ")

        vPageHTML.Append("</div> ")

        vPageHTML.Append("</td>")

    End Sub

End Class
