' Builds the HTML and jQuery fragments for the form's embedded web pages, and provides the public
' methods those pages call back through window.external. Each script builder appends to a
' caller-owned StringBuilder. The handlers are delegated from $('body'), so they also work for
' elements added to the page later. The bypassScriptTag flag lets a caller put several builders
' into one script block that it opens and closes itself. Tooltip methods forward to
' doGlobalShowEZFPTooltip with fixed arguments. Selection state lives in two form fields and in a
' Static anchor inside doSelectVideoCategory.
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Imports gTrackBar
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.LinkLabel
Imports System.Windows.Threading
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Permissions
Imports ExpTreeLib
Imports WMPLib
Imports System.Net

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Private Const"


#End Region

#Region "Controls"
#End Region

#Region "Private variables"
    ''' <summary>
    ''' Set to True only while setActiveMovie runs highlightMovieInListAndPage, and reset right
    ''' after; nothing else in this file writes it.
    ''' </summary>
    Private bBypassListSelectionEvent As Boolean
    ''' <summary>
    ''' Follows the same pattern as bBypassListSelectionEvent: True only for the duration of the
    ''' highlight call in setActiveMovie.
    ''' </summary>
    Private bShowingThumbNailOnly As Boolean

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Appends one delegated click handler for span elements that carry the CSS class named in
    ''' selector. Both selector and handler are pasted into the script unescaped, so they must
    ''' already be valid class and JavaScript text. For example, selector "pg" and handler "go(2)"
    ''' produce $('body').on('click', 'span.pg', function(){ go(2);});.
    ''' </summary>
    Private Sub doAddPageNavDynClickEventHandlers(ByRef vPageHTML As System.Text.StringBuilder, _
                                        selector As String, _
                                        handler As String, _
                                        Optional bypassScriptTag As Boolean = False)
        ' With bypassScriptTag True, no script tags are written, and the caller must already have
        ' an open script block.
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("  $('body')")
        vPageHTML.Append(".on('click', 'span." & selector & "', function(){ ")
        vPageHTML.Append("      " + handler + ";")
        vPageHTML.Append("})")
        vPageHTML.Append(";")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
    End Sub


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' An mType of 0 means videos; any other value falls through to images. The tips are joined
    ''' with "~" separators, and the VB doubled quotes give a literal " " in the text. The tooltip
    ''' is shown for 8 seconds, and the final True asks for it to appear at once.
    ''' </summary>
    Public Sub doShowEZFPSearchToolTip(ByVal mType As Integer)
        Dim crit As String = If(mType = 0, "videos", "images")
        doShowEZFPTooltipSecondsToShow("Search Tips:" & _
                                       "~Use * (asterisk) as a wildcard" & _
                                       "~Use "" "" (quotes) to search for an exact match" & _
                                       "~A : find " & crit & " that contain A" & _
                                       "~A* : find " & crit & " that start with A" & _
                                       "~*A : find " & crit & " that end with A" & _
                                       "~A B or A AND B : find " & crit & " that contain A and B or B and A" & _
                                       "~A,B or A OR B : find " & crit & " that contain A or B" & _
                                       "~A -B : find " & crit & " that contain A and NOT B" & _
                                       "~""ABC"" : find " & crit & " that have an exact match on ABC", 8, True)
    End Sub

    ''' <summary>
    ''' Passes False for the third argument, with the caller's duration and immediacy; the last two
    ''' arguments are always 0 and Nothing.
    ''' </summary>
    Public Sub doShowEZFPTooltipSecondsToShow(ByVal tt As String, ByVal secondsToShow As Integer, ByVal showImmediately As Boolean)
        doGlobalShowEZFPTooltip(Me, tt, False, secondsToShow, showImmediately, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Differs from doShowEZFPTooltip only in passing True as the third argument; it keeps the same
    ''' 4-second, non-immediate settings.
    ''' </summary>
    Public Sub doShowEZFPTooltipAlways(ByVal tt As String)
        doGlobalShowEZFPTooltip(Me, tt, True, 4, False, 0, Nothing)
    End Sub

    Public Sub doHideEZFPTooltip()
        doGlobalHideEZFPTooltip()
    End Sub

    ''' <summary>
    ''' Default tooltip: third argument False, 4 seconds, not immediate.
    ''' </summary>
    Public Sub doShowEZFPTooltip(ByVal tt As String)
        doGlobalShowEZFPTooltip(Me, tt, False, 4, False, 0, Nothing)
    End Sub

    ''' <summary>
    ''' idx selects an entry in ezfpUserMediaCollection(4) for video or (5) for images. That entry,
    ''' converted with CInt, indexes the matching search history collection. "&lt;br&gt;" in the
    ''' stored name becomes a newline for the tooltip. Other media types show nothing, and an
    ''' out-of-range idx throws.
    ''' </summary>
    Public Sub doShowRecentSearchTooltip(ByVal idx As Integer)
        Select Case mediaType
            Case ezfpMediaType.VIDEO
                doGlobalShowEZFPTooltip(Me, ezfp_VideoSearchHistoryCollection(CInt(ezfpUserMediaCollection(4)(idx))).name.Replace("<br>", Environment.NewLine), False, 4, False, 0, Nothing)
            Case ezfpMediaType.IMAGE
                doGlobalShowEZFPTooltip(Me, ezfp_ImageSearchHistoryCollection(CInt(ezfpUserMediaCollection(5)(idx))).name.Replace("<br>", Environment.NewLine), False, 4, False, 0, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Wires the playlist and video-search menus. Hovering a playlist item starts a 300 ms timer
    ''' that calls doPlaylistPreviewThumbnail(1, idx), and leaving the item clears it. The preview
    ''' therefore fires only if the pointer rests on an item for at least 300 ms.
    ''' </summary>
    Private Sub doAddVideoPageMenuClickEventHandlers(ByRef vPageHTML As System.Text.StringBuilder,
                                        Optional bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        ' One timer variable is shared by all playlist items. Moving from one item to the next
        ' runs mouseleave, which clears the old timer, before mouseenter sets a new one.
        vPageHTML.Append("var tmrPlaylistMenuAction; ")
        vPageHTML.Append("  $('body')")
        vPageHTML.Append(".on('click', 'li.ezfp-playlist-menuitem', function(){ ")
        vPageHTML.Append("      window.external.doUserSelectPlaylist($(this).attr('data-idx')); ")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('mouseenter', 'li.ezfp-playlist-menuitem', function(){ ")
        vPageHTML.Append("      var idx = $(this).attr('data-idx'); ")
        vPageHTML.Append("      tmrPlaylistMenuAction = setTimeout(function(){window.external.doPlaylistPreviewThumbnail(1, idx);}, 300)")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('mouseleave', 'li.ezfp-playlist-menuitem', function(){ ")
        vPageHTML.Append("      clearTimeout(tmrPlaylistMenuAction); ")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('click', 'li.ezfp-videosearch-menuitem', function(){ ")
        ' Normal and recent video-search items call the same method and differ only in the third
        ' argument, 0 here and 1 below. data-idx arrives as the attribute string.
        vPageHTML.Append("      window.external.doUserSelectVideoSearch($(this).attr('data-idx'), 0, 0); ")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('click', 'li.ezfp-videorecentsearch-menuitem', function(){ ")
        vPageHTML.Append("      window.external.doUserSelectVideoSearch($(this).attr('data-idx'), 0, 1); ")
        vPageHTML.Append("})")
        vPageHTML.Append(";")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
    End Sub

    ''' <summary>
    ''' Defines page-navigation helpers. It does not attach any handlers itself.
    ''' isElementInViewport, isScrolledIntoView and scrollElementIntoView must be defined elsewhere
    ''' in the page.
    ''' </summary>
    Private Sub doAddPageScrollEventHandlers(ByRef vPageHTML As System.Text.StringBuilder,
                                        Optional bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("function callback (p) { ")
        ' callback(p) takes the active class off every current element, adding ezfp_pagenav back
        ' so the hover rules from doAddPageNavEvents apply again. p is zero-based while the
        ' element ids are one-based: p = 2 activates #pagenav3.
        vPageHTML.Append("$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });  ")
        vPageHTML.Append("$('#pagenav' + (p+1)).addClass('ezfp_pagenavactive'); ")
        vPageHTML.Append("}  ")
        ' Returns a closure that runs callback(p) only while el is in the viewport, suitable for
        ' use as a scroll listener.
        vPageHTML.Append("function fireIfElementVisible (el, p, callback) { ")
        vPageHTML.Append("    return function () { ")
        vPageHTML.Append("        if ( isElementInViewport(el) ) { ")
        vPageHTML.Append("            callback(p); ")
        vPageHTML.Append("        } ")
        vPageHTML.Append("    } ")
        vPageHTML.Append("} ")
        vPageHTML.Append("function scrollPageInline (sid) { ")
        ' Any error, such as an unknown sid giving a null element, is swallowed. An element
        ' already in view is not scrolled.
        vPageHTML.Append(" try{var pElement = document.getElementById(sid); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#' + sid, 100);}}catch(e){}")
        vPageHTML.Append("} ")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
    End Sub

    Public Sub doAdvancedQuickTagSearch(ByVal tag As String)
        doGlobalAdvancedQuickTagSearch(tag, mediaType)
    End Sub

    Public Sub doDeleteMediaTag(ByVal id As Integer, ByVal idx As Integer, ByVal isClip As Integer)
        doGlobalDeleteMediaTag(id, idx, isClip)
    End Sub

    ''' <summary>
    '''  Set active movie
    ''' </summary>
    ''' <param name="id"></param>
    Public Sub setActiveMovie(ByVal id As Integer)

        Dim name = getMovieNameById(id)
        bShowingThumbNailOnly = True
        bBypassListSelectionEvent = True
        highlightMovieInListAndPage(id, False, name, False, False)
        bBypassListSelectionEvent = False
        bShowingThumbNailOnly = False

    End Sub

    ''' <summary>
    ''' Emits the menu script, then one hover div per header menu. Each div's id is the menu name
    ''' plus "div", and its mouseenter and mouseleave call ShowMenu and HideMenu with that name. The
    ''' search, tag, slideshow, favorites and add menus are always emitted; the edit, sort and view
    ''' menus depend on the page and the flags.
    ''' </summary>
    Public Sub doGenerateImageHeaderMenus(ByRef vPageHTML As System.Text.StringBuilder,
                                      ByVal bHasSortMenu As Boolean, ByVal bHasSaveOption As Boolean,
                                      ByVal bHasViewMenu As Boolean,
                                      Optional ByVal bFolderImageMenu As Boolean = False,
                                      Optional ByVal addImageCategoryMenu As Boolean = False,
                                      Optional ByVal isFromFavorites As Boolean = False,
                                      Optional ByVal isFromQuickAccess As Boolean = False)

        ' This builder opens and closes its own script block around doAddMenuJavascript, so
        ' ShowMenu and HideMenu are emitted ahead of the divs that name them.
        vPageHTML.Append("<script type='text/javascript'>")
        'Javascript to support menubar
        doAddMenuJavascript(vPageHTML, False)
        vPageHTML.Append("</script>")

        ' The edit menu is added only when the current image page is the edit page.
        If iImagePage = PictureWebPage.ImageEditPage Then
            vPageHTML.Append("<div ")
            vPageHTML.Append("id='editmenudiv' ")
            vPageHTML.Append("class='ezfpmenudiv' ")
            vPageHTML.Append("onmouseenter='ShowMenu(""editmenu"")' ")
            vPageHTML.Append("onmouseleave='HideMenu(""editmenu"")' ")
            vPageHTML.Append(">")
            buildEditMenu(vPageHTML, 3)
            vPageHTML.Append("</div>")
        End If

        vPageHTML.Append("<div ")
        vPageHTML.Append("id='searchmenudiv' ")
        vPageHTML.Append("class='ezfpmenudiv' ")
        vPageHTML.Append("onmouseenter='ShowMenu(""searchmenu"")' ")
        vPageHTML.Append("onmouseleave='HideMenu(""searchmenu"")' ")
        vPageHTML.Append(">")
        buildPictureSearchMenu(vPageHTML, bHasSaveOption, 0, 0, False, False)
        vPageHTML.Append("</div>")

        vPageHTML.Append("<div ")
        vPageHTML.Append("id='tagmenudiv' ")
        vPageHTML.Append("class='ezfpmenudiv' ")
        vPageHTML.Append("onmouseenter='ShowMenu(""tagmenu"")' ")
        vPageHTML.Append("onmouseleave='HideMenu(""tagmenu"")' ")
        vPageHTML.Append(">")
        buildTagMenu(vPageHTML, 1)
        vPageHTML.Append("</div>")

        vPageHTML.Append("<div ")
        vPageHTML.Append("id='slideshowmenudiv' ")
        vPageHTML.Append("class='ezfpmenudiv' ")
        vPageHTML.Append("onmouseenter='ShowMenu(""slideshowmenu"")' ")
        vPageHTML.Append("onmouseleave='HideMenu(""slideshowmenu"")' ")
        vPageHTML.Append(">")
        buildSlideshowMenu(vPageHTML, True, 0, 0, False)
        vPageHTML.Append("</div>")

        vPageHTML.Append("<div ")
        vPageHTML.Append("id='favoritemenudiv' ")
        vPageHTML.Append("class='ezfpmenudiv' ")
        vPageHTML.Append("onmouseenter='ShowMenu(""favoritemenu"")' ")
        vPageHTML.Append("onmouseleave='HideMenu(""favoritemenu"")' ")
        vPageHTML.Append(">")
        ' The 1 here is the value buildTagMenu treats as images.
        buildFavoritesMenu(vPageHTML, 1)
        vPageHTML.Append("</div>")

        ' bHasSortMenu takes precedence over bFolderImageMenu. Both use the id sortmenudiv, so at
        ' most one sort menu exists on the page.
        If bHasSortMenu Then
            vPageHTML.Append("<div ")
            vPageHTML.Append("id='sortmenudiv' ")
            vPageHTML.Append("class='ezfpmenudiv' ")
            vPageHTML.Append("onmouseenter='ShowMenu(""sortmenu"")' ")
            vPageHTML.Append("onmouseleave='HideMenu(""sortmenu"")' ")
            vPageHTML.Append(">")
            buildPictureSortMenu(vPageHTML)
            vPageHTML.Append("</div>")
        ElseIf bFolderImageMenu Then
            vPageHTML.Append("<div ")
            vPageHTML.Append("id='sortmenudiv' ")
            vPageHTML.Append("class='ezfpmenudiv' ")
            vPageHTML.Append("onmouseenter='ShowMenu(""sortmenu"")' ")
            vPageHTML.Append("onmouseleave='HideMenu(""sortmenu"")' ")
            vPageHTML.Append(">")
            buildImageFolderSortMenu(vPageHTML)
            vPageHTML.Append("</div>")
        End If

        If bHasViewMenu Then
            vPageHTML.Append("<div ")
            vPageHTML.Append("id='pageviewmenudiv' ")
            vPageHTML.Append("class='ezfpmenudiv' ")
            vPageHTML.Append("onmouseenter='ShowMenu(""pageviewmenu"")' ")
            vPageHTML.Append("onmouseleave='HideMenu(""pageviewmenu"")' ")
            vPageHTML.Append(">")
            buildPageViewMenu(vPageHTML, 3)
            vPageHTML.Append("</div>")
        End If

        vPageHTML.Append("<div ")
        vPageHTML.Append("id='addmenudiv' ")
        vPageHTML.Append("class='ezfpmenudiv' ")
        vPageHTML.Append("onmouseenter='ShowMenu(""addmenu"")' ")
        vPageHTML.Append("onmouseleave='HideMenu(""addmenu"")' ")
        vPageHTML.Append(">")
        buildAddMenu(vPageHTML, 3)
        vPageHTML.Append("</div>")

    End Sub

    ''' <summary>
    ''' typ 0 shows favorite items, 1 favorite folders, and 2 quick-access folders, which exist for
    ''' images only. Unlisted typ or mtype values do nothing.
    ''' </summary>
    Public Sub doShowFavorites(ByVal typ As Integer, ByVal mtype As Integer)
        Select Case mtype
            Case ezfpMediaType.VIDEO
                Select Case typ
                    Case 0
                        doMovieNavigate(3, "")
                    Case 1
                        ' Selections are cleared before the favorites check, so they are dropped
                        ' even when the message box is shown.
                        doClearAllSelectedVideoCategories(True, False)
                        doClearAllSelectedVideoFolders(True, False)
                        ' With no favorite folders, a page already showing the favorites category
                        ' is raised again. Otherwise the user gets a message, and the current page
                        ' stays.
                        If favoriteVideoFolders.Count = 0 Then
                            displayStatus("", False, -1, False)
                            If gvCategory = EZFP_FAVORITE_FOLDERS Then
                                doRaiseVideoCategoryPageEvent(False)
                            Else
                                frmEZFPMessageBox.showEZFPMsgBox("No favorite folders found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            End If
                        Else
                            'make sure any active navigations data cache is cleared
                            doClearNavigationVideoDataCache(False)
                            doShowVideoLibraryFolders(EZFP_FAVORITE_FOLDERS, "", FolderType.MAINFOLDER, False, "", False)
                        End If
                End Select
            Case ezfpMediaType.IMAGE
                Select Case typ
                    Case 0
                        'Show favorite sets
                        doClearImageFilters(0, True)
                        ' The count, filters, saved search and quick filter are reset, and a
                        ' refresh is flagged, so an earlier search does not narrow the SHOWFAVPICS
                        ' request.
                        totalPictureCount = 0
                        filterpics = ""
                        doClearNavigationImageDataCache(False)
                        g_PictureSavedSearch = ""
                        g_QuickImagefilter = ""
                        brefreshPicsPage = True
                        doRaiseImagePageEvent("SHOWFAVPICS", 1, False, False, 0, -1, False, False, False, False)
                    Case 1
                        'Show favorite Folders
                        doClearAllSelectedImageCategories(True, False)
                        doClearAllSelectedImageFolders(True, False)
                        If favoriteImageFolders.Count = 0 Then
                            displayStatus("", False, -1, False)
                            ' Same empty-list logic as the video branch, but it compares against
                            ' gCategory with Equals.
                            If gCategory.Equals(EZFP_FAVORITE_FOLDERS) Then
                                doRaiseImageCategoryPageEvent(False)
                            Else
                                frmEZFPMessageBox.showEZFPMsgBox("No favorite folders found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            End If
                        Else
                            doClearNavigationImageDataCache(False)
                            doShowImageLibraryFolders(EZFP_FAVORITE_FOLDERS, "", FolderType.MAINFOLDER, False, "", False)
                        End If
                    Case 2
                        'Show QuickAccess Folders
                        doClearAllSelectedImageCategories(True, False)
                        doClearAllSelectedImageFolders(True, False)
                        ' Mirrors the favorite-folders case using the quick-access collection and
                        ' category.
                        If ezfpQuickAccessImageFolders.Count = 0 Then
                            displayStatus("", False, -1, False)
                            If gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                                doRaiseImageCategoryPageEvent(False)
                            Else
                                frmEZFPMessageBox.showEZFPMsgBox("No quick access folders found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            End If
                        Else
                            doClearNavigationImageDataCache(False)
                            doShowImageLibraryFolders(EZFP_QUICKACCESS_FOLDERS, "", FolderType.MAINFOLDER, False, "", False)
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Builds a window resize handler. toggleExpandHeaderToolbar is guarded by a typeof check, so
    ''' pages without it raise no error. resizeMe is not guarded and must exist whenever
    ''' callResizeFunction is True.
    ''' </summary>
    Public Sub doAddResizeEvent(ByRef vPageHTML As System.Text.StringBuilder,
                                ByVal callResizeFunction As Boolean,
                                ByVal callToggleHeaderControl As Boolean,
                                Optional bypassScriptTag As Boolean = False)
        vPageHTML.Append("")
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("        $( window ).resize(function() { ")
        If callResizeFunction Then vPageHTML.Append("         resizeMe();")
        If callToggleHeaderControl Then vPageHTML.Append("if ( typeof toggleExpandHeaderToolbar == 'function' ) { toggleExpandHeaderToolbar(); }")
        vPageHTML.Append("        });")
        ' Outside the resize handler, this runs once when the script loads, so the header layout
        ' is set before any resize happens.
        If callToggleHeaderControl Then vPageHTML.Append("if ( typeof toggleExpandHeaderToolbar == 'function' ) { toggleExpandHeaderToolbar(); }")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
        vPageHTML.Append("")
    End Sub

    ''' <summary>
    ''' Adds hover styling to every element with ezfp_pagenav by toggling ezfp_pagenavhover. Being
    ''' delegated, it also covers nav items rendered later.
    ''' </summary>
    Public Sub doAddPageNavEvents(ByRef vPageHTML As System.Text.StringBuilder,
                                  Optional bypassScriptTag As Boolean = False)
        vPageHTML.Append("")
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("  $('body').on('mouseover', '.ezfp_pagenav', function(){ ")
        vPageHTML.Append("    $(this).addClass('ezfp_pagenavhover');")
        vPageHTML.Append("  }).on('mouseout', '.ezfp_pagenav', function(){ ")
        vPageHTML.Append("    $(this).removeClass('ezfp_pagenavhover');")
        vPageHTML.Append("  });")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
        vPageHTML.Append("")
    End Sub

    ''' <summary>
    ''' The colors are computed once, when the page is built, and written into the script as
    ''' literals. A change to g_programColors shows only after the page is regenerated.
    ''' ensureMenuColors runs first, before g_programColors is read.
    ''' </summary>
    Public Sub doAddHeaderMenuEvents(ByRef vPageHTML As System.Text.StringBuilder,
                                     Optional bypassScriptTag As Boolean = False)
        ensureMenuColors()
        Dim bClr As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        Dim newpen As Color
        ' The hover background is derived from the menu back color through calcHighlightBorder
        ' with a 20 step.
        newpen = calcHighlightBorder("", bClr, 20, True)

        vPageHTML.Append("")
        If Not bypassScriptTag Then vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("  $('body').on('mouseover', 'li.mnutc', function(){ ")
        vPageHTML.Append("      $(this).css('border-color','" & ColorTranslator.ToHtml(getMenuBorderColor()) & "'); ")
        vPageHTML.Append("      $(this).css('background-color','" & ColorTranslator.ToHtml(newpen) & "'); ")
        vPageHTML.Append("      $(this).css('color','#" & g_programColors.cMenuForecolor & "'); ")
        vPageHTML.Append("  }).on('mouseout', 'li.mnutc', function(){ ")
        ' On mouseout the border is set to the same color as the background, which hides it until
        ' the next hover.
        vPageHTML.Append("      $(this).css('border-color','#" & g_programColors.cMenuBackcolor & "'); ")
        vPageHTML.Append("      $(this).css('background-color','#" & g_programColors.cMenuBackcolor & "'); ")
        vPageHTML.Append("      $(this).css('color','#" & g_programColors.cMenuForecolor & "'); ")
        vPageHTML.Append("  }).on('click', 'span.ezfpheadername', function(){ ")
        vPageHTML.Append("      window.external.doEZFPCopyHeaderName($(this).attr('data-name')); ")
        vPageHTML.Append("  }).on('click', 'li.ezfpeditmenu', function(){ ")
        vPageHTML.Append("      window.external.doEditMenuCommandWrapper($(this).attr('data-hk')); ")
        vPageHTML.Append("  }).on('click', 'li.ezfpvideotoolsmenu', function(){ ")
        ' Sets this page-global flag before the call into the form, and only for video tools
        ' items.
        vPageHTML.Append("      ezfp_menu_click_event = true; ")
        vPageHTML.Append("      window.external.doVideoToolsMenuCommand($(this).attr('data-vt')); ")
        vPageHTML.Append("}); ")
        If Not bypassScriptTag Then vPageHTML.Append("</script>")
        vPageHTML.Append("")
    End Sub

    ''' <summary>
    ''' data-vt is converted to VideoToolType. The mode is SELECTED while a playlist or video clips
    ''' are showing, and CURRENT otherwise.
    ''' </summary>
    Public Sub doVideoToolsMenuCommand(ByVal _VideoToolType As Integer)
        ShowVideoTools(CType(_VideoToolType, VideoToolType), If(bShowingPlaylist Or bShowingVideoClips, ezfpOperationMode.SELECTED, ezfpOperationMode.CURRENT))
    End Sub

    ''' <summary>
    ''' Clipboard.SetText rejects null or empty text with an exception, so an empty data-name fails
    ''' here before the confirmation is shown.
    ''' </summary>
    Public Sub doEZFPCopyHeaderName(ByVal headername As String)
        Clipboard.SetText(headername)
        doShowEZFPInformationMsg("Text copied", mediaType, False, "", False, False)
    End Sub


    ''' <summary>
    ''' Emits the two entries handled by doShowFavorites, typ 0 and 1. The label is pluralised by
    ''' appending "s"; for video it reads "Favorite videos".
    ''' </summary>
    Public Sub buildFavoritesMenu(ByRef vPageHTML As System.Text.StringBuilder, ByVal mtype As Integer)
        Dim mtypt As String = If(mtype = ezfpMediaType.VIDEO, "video", "image")
        vPageHTML.Append("<ol class='mnucc'>")
        vPageHTML.Append("<li class='mnutc' ")
        vPageHTML.Append("onclick='window.external.doShowFavorites(0, " & mtype & ")'")
        vPageHTML.Append(">")
        vPageHTML.Append("<span title='Show favorite " & mtypt & "s' class='mnut'>Favorite " & mtypt & "s</span>")
        vPageHTML.Append("</li>")
        vPageHTML.Append("<li class='mnutc' ")
        vPageHTML.Append("onclick='window.external.doShowFavorites(1, " & mtype & ")'")
        vPageHTML.Append(">")
        vPageHTML.Append("<span title='Show favorite " & mtypt & " folders' class='mnut'>Favorite folders</span>")
        vPageHTML.Append("</li>")
        vPageHTML.Append("</ol>")
    End Sub

    Public Sub buildTagMenu(ByRef vPageHTML As System.Text.StringBuilder, ByVal mtype As Integer)
        ' With no search criteria, nothing at all is appended, and the caller's tagmenudiv stays
        ' empty.
        If IsNothing(searchCrit) Then Exit Sub
        vPageHTML.Append("<ol class='mnucc'>")
        vPageHTML.Append("<li class='mnutc-hdr'>")
        vPageHTML.Append("<span class=""mnu-hdr"">")
        vPageHTML.Append("Tag Categories")
        vPageHTML.Append(getSettingsMenuIconPNG(SettingsCategory.TAG))
        vPageHTML.Append("</span>")
        vPageHTML.Append("</li>")

        Dim k As String
        ' x is the position in searchCrit, not in the visible list, so the onclick index stays
        ' aligned even when entries are skipped. For example, entries typed M, P and B with mtype
        ' 1 give items for x = 1 and x = 2.
        For x As Integer = 0 To searchCrit.Count - 1
            Dim pType As String = "", bIsValid As Boolean = False
            k = CStr(searchCrit(x)(1))
            ' Fills pType from k. The tests below accept M or B for video (0) and P or B for
            ' images (1); any other mtype yields only the header.
            doParseAssignmentAndTagCategory(pType, k)

            Select Case mtype
                Case 0 'Video
                    If pType = "M" OrElse pType = "B" Then
                        bIsValid = True
                    End If
                Case 1 'Image
                    If pType = "P" OrElse pType = "B" Then
                        bIsValid = True
                    End If
            End Select

            If bIsValid Then
                vPageHTML.Append("<li class='mnutc' ")
                vPageHTML.Append("onclick='window.external.doShowTagCategory(" & x & ", " & mtype & ")'")
                vPageHTML.Append(">")
                ' Angle brackets are removed first, and HtmlEncode then escapes the rest, such as
                ' &, before the name is shown.
                vPageHTML.Append("<span class='mnut'>" & WebUtility.HtmlEncode(k.Replace("<", "").Replace(">", "")) & "</span>")
                vPageHTML.Append("</li>")
            End If
        Next x
        vPageHTML.Append("</ol>")
    End Sub


    ''' <summary>
    ''' x is the searchCrit index written by buildTagMenu. Search and tag filters are cleared before
    ''' the page for page 1 is raised. In the SETTINGS case x is ignored and tag settings are
    ''' opened.
    ''' </summary>
    Public Sub doShowTagCategory(ByVal x As Integer, ByVal mtype As Integer)
        Select Case mtype
            Case ezfpMediaType.VIDEO
                Call clearSearchFilters(True, False, False, False, False, False)
                doClearVideoTagCategoryFilters(0)
                doRaiseVideoTagCategoryPageEvent(x, 1, False, 0)
            Case ezfpMediaType.IMAGE
                Call clearSearchFilters(True, False, False, False, False, False)
                doClearImageTagCategoryFilters(0)
                doRaiseImageTagCategoryPageEvent(x, 1, False, 0)
            Case ezfpMediaType.SETTINGS
                displaySettingsByValue("Tag Settings", Me)
        End Select
    End Sub


    ''' <summary>
    ''' Runs after each page load. It clears bWebWait, hooks mouse-over tracking, unmasks the video
    ''' panel and restores input focus. On the image menu selection page it also updates the video
    ''' and clip content links.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If gEZFP_ForceRefreshEnabled Then WebBrowser1.Refresh()
        bWebWait = False
        attachWebBrowserMouseOverEvent(Me, WebBrowser1)
        doUnMaskDisplayForNavigate(WebBrowser1, Me.pnlVideoWeb, 0, False, False)

        If iVideoPage = VideoWebPage.IMAGEMENUSELECTION Then

            doToggleMediaContentLink(ezfpMediaType.VIDEO, g_searchMatchingContent.videoMessage, WebBrowser1, False)
            doToggleMediaContentLink(ezfpMediaType.VIDEOCLIPS, g_searchMatchingContent.videoClipMessage, WebBrowser1, False)

        End If
        doToggleInputFieldFocus(0, "", False)
        DoEvents(False)
    End Sub

    ''' <summary>
    ''' Click handler for navigating categories
    ''' </summary>
    ''' <param name="catnum">list number selected; index - 1</param>
    Public Sub doSelectVideoCategory(ByVal catnum As Integer, _
                                     ByVal typeofselect As Integer)

        ' Static keeps the anchor of the last click between calls on this form. -1 means there is
        ' no anchor yet, so a first Shift-click toggles only catnum.
        Static hr As Integer = -1
        Dim bIsCTRLKeyDown As Boolean = isKeyPressed(System.Windows.Input.Key.LeftCtrl) Or isKeyPressed(System.Windows.Input.Key.RightCtrl)
        Dim bIsSHIFTKeyDown As Boolean = isKeyPressed(System.Windows.Input.Key.LeftShift) Or isKeyPressed(System.Windows.Input.Key.RightShift)

        Select Case typeofselect
            Case DocWebPage.VIDEOFOLDERS
                ' On the folders page, the call is ignored while several categories are selected,
                ' and the anchor is not updated.
                If g_selectedVideoCategories.Count > 1 Then Exit Sub
            Case DocWebPage.PLAYLIST
                ' Playlist selection always acts as Ctrl, adding to the selection instead of
                ' replacing it.
                bIsCTRLKeyDown = True
        End Select

        'clear existing
        If (Not bIsCTRLKeyDown And Not bIsSHIFTKeyDown) Then
            doClearAllSelectedVideoCategories(False, False)
        End If

        ' The loop counts positions from 1 and starts at whichever endpoint comes first. With hr =
        ' 2 and catnum = 5 it toggles 3, 4 and 5. With hr = 5 and catnum = 2 it toggles 2, 3 and
        ' 4. Equal values toggle nothing. Items are toggled, not set, so an item already selected
        ' inside the range becomes unselected.
        If bIsSHIFTKeyDown And Not hr = -1 Then
            Dim bStart As Boolean = False, x As Integer = 0
            For Each item In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                x = x + 1
                If x = catnum Or x = hr Then
                    If catnum = hr Then Exit For
                    If Not bStart Then
                        bStart = True
                    Else
                        bStart = False
                        If Not x = catnum Then Exit For
                        doToggleVideoCategorySelection(x, item.Key) : Exit For
                    End If
                End If
                If bStart AndAlso Not x = hr Then
                    doToggleVideoCategorySelection(x, item.Key)
                End If
            Next
        Else
            doToggleVideoCategorySelection(catnum, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Keys(catnum - 1))
        End If

        ' Each call that gets past the folders check becomes the anchor for the next Shift-click.
        hr = catnum
    End Sub

#End Region

End Class
