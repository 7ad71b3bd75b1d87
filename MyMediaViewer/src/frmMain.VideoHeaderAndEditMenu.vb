' Builds the HTML toolbar at the top of each video page, and runs the Edit menu commands for both
' videos and pictures. doGenerateVideoHeader appends everything into the caller's StringBuilder in
' order: a header table with left, centre and right cells, then a script block, then the hidden
' drop-down bodies. Each header cell with id X has a body div with id Xdiv whose hover handlers
' call ShowMenu("X") and HideMenu("X"). buildVideoToolsMenu, buildEditMenu and doAddMenuSpacer
' fill some of those bodies. doEditMenuCommandWrapper stores a command and enables a timer, and
' doEditMenuCommand does the actual cut, copy, paste, delete or selection work for the current
' mediaType.
Imports System.ComponentModel.Design
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Diagnostics.Process
Imports System.Drawing.Design
Imports System.IO
Imports System.IO.File
Imports System.IO.Stream
Imports System.Linq
Imports System.Math
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Permissions
Imports System.Security.Principal
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms

Partial Public Class frmMain
    Inherits EZFPExtendedForm


#Region "Local Vars"


#End Region

#Region "Header Generation"


    ''' <summary>
    ''' typ is compared against VideoPageType members and also against raw integers in the refresh
    ''' section. Every link, cell and menu body written here depends on typ together with the form's
    ''' option checkboxes and view flags, so the same call can produce different markup when that
    ''' state changes.
    ''' </summary>
    Public Sub doGenerateVideoHeader(ByRef vPageHtml As StringBuilder, _
                                     ByVal typ As Integer, _
                                     ByVal showSaveIcon As Boolean, _
                                     Optional ByVal headerDisplayText As String = "", _
                                     Optional ByVal hideOptions As Boolean = False, _
                                     Optional ByVal hideHeaderBar As Boolean = False, _
                                     Optional ByVal disableRefreshButton As Boolean = False)

        ' The overlay is appended before any header markup, so it comes first in the page string.
        doAddMenuOverlay(vPageHtml)

        'toggle sort menu visibility on certain pages
        Dim bShowSortMenu As Boolean = True
        ' Evaluated once and reused later by both the home-link choice and the Videos-link choice.
        Dim hasVideoCriteria As Boolean = hasVideoSearchCriteria()

        ' Decides whether the Sort cell is shown. For example, ALL_VIDEOS with g_VideoOptionKey
        ' set to FOLDER gives False, ALL_VIDEOS with any other key outside the listed ones gives
        ' True, MEDIA_GROUP_LIST gives True, and any typ not listed gives False.
        Select Case typ
            Case VideoPageType.ALL_VIDEOS
                Select Case g_VideoOptionKey
                    Case VideoHeaderLinkType.SORTED_GROUP, VideoHeaderLinkType.PLAYLIST
                        bShowSortMenu = False
                    Case VideoHeaderLinkType.FOLDER
                        bShowSortMenu = False
                    Case Else
                        bShowSortMenu = True
                End Select
            Case VideoPageType.PLAYLIST_VIDEOS
                bShowSortMenu = False
            Case VideoPageType.MEDIA_GROUP_LIST
                bShowSortMenu = True
            Case Else
                bShowSortMenu = False
        End Select

        If hideHeaderBar Then
            ' A z-index 300 strip with a background image is written ahead of the header when the
            ' bar is hidden.
            vPageHtml.Append("<div class='ezfp-header-navbar' style='z-index:300; background: url(../graphics/black0.png);'></div>")
        End If


        ' Everything up to the closing </tr></table> after the right-hand cell sits inside the
        ' markup this helper returns.
        vPageHtml.Append(doEZFPHdrDiv())

        vPageHtml.Append("<td style='padding-left:5px;'>")
        vPageHtml.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
        vPageHtml.Append("                <tr> ")

        ' The id addmenu pairs with the addmenudiv body built further down.
        vPageHtml.Append("<td id='addmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
        vPageHtml.Append(doCreateAddMenu())
        vPageHtml.Append("</td>")

        ' The Edit header cell is written only for ALL_VIDEOS, which matches the single case in
        ' which editmenudiv is written below.
        Select Case typ
            Case VideoPageType.ALL_VIDEOS
                vPageHtml.Append("<td id='editmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                vPageHtml.Append(doCreateEditMenu())
                vPageHtml.Append("</td>")
        End Select

        vPageHtml.Append("<td id='videotoolsmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
        vPageHtml.Append(doCreateVideoToolsMenu())
        vPageHtml.Append("</td>")

        'add folder to favorites html link
        Select Case typ
            Case VideoPageType.ALL_VIDEOS
                ' The star appears only when EZFPCurrentMediaInfo_Videos holds exactly one entry
                ' and favorites are not being viewed. Clicking it calls doFolderCommand(1) on the
                ' host object through window.external.
                If EZFPCurrentMediaInfo_Videos.Count = 1 AndAlso Not bViewingVideoFavorites Then
                    vPageHtml.Append("<td title='Add folder to favorites' class='ezfp-header-cell-space ezfp-hover ezfp-header-cell-addpad' onclick='window.external.doFolderCommand(1);'>")
                    vPageHtml.Append("<span class='glyphicon glyphicon-star'></span>")
                    vPageHtml.Append("</td>")
                End If
        End Select

        vPageHtml.Append("                </tr> ")
        vPageHtml.Append("            </table> ")
        vPageHtml.Append("</td>")

        vPageHtml.Append("<td class='cell-center' width='100%'> ")
        vPageHtml.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
        vPageHtml.Append("                <tr> ")

        'add navigation links
        Dim vidLink, sLinkText As String

        ' Or is not short-circuiting, so both flags are read. If either is set, the Home link is
        ' active only when there are search criteria or iVideoPage is not 0. Otherwise it gets an
        ' empty script, an empty tooltip and True in place of False.
        If (hideOptions Or hideHeaderBar) Then
            If (hasVideoCriteria Or iVideoPage <> 0) Then
                vPageHtml.Append(addHeaderNavHomeLink("window.external.doMovieNavigate(33)", EZFP_VIDEO_CATEGORIES, "Home (Shift+H)", False, False, "", ""))
            Else
                vPageHtml.Append(addHeaderNavHomeLink("", EZFP_VIDEO_CATEGORIES, "", True, False, "", ""))
            End If
        Else
            ' For a typ not listed in this Select, no Home link is written in this branch.
            Select Case typ
                Case VideoPageType.ALL_VIDEOS, VideoPageType.MEDIA_GROUP_LIST
                    'home hyperlink
                    vPageHtml.Append(addHeaderNavHomeLink("window.external.doMovieNavigate(33)", EZFP_VIDEO_CATEGORIES, "Home (Shift+H)", False, False, "", ""))
                ' Playlist and folder-info pages get a Back link in front of Home. It calls
                ' doNavHomeVideos on the host.
                Case VideoPageType.PLAYLIST_VIDEOS, VideoPageType.FOLDER_INFO
                    'back to videos link
                    vPageHtml.Append(addBackNavHeaderLink("window.external.doNavHomeVideos()", "Back to videos", "", True))
                    'home hyperlink
                    vPageHtml.Append(addHeaderNavHomeLink("window.external.doMovieNavigate(33)", EZFP_VIDEO_CATEGORIES, "Home (Shift+H)", False, False, "", ""))
                Case VideoPageType.SEARCH_VIDEOS
                    ' A search page with no criteria gets the same inert Home link as the
                    ' hidden-options case.
                    If (hasVideoCriteria) Then
                        vPageHtml.Append(addHeaderNavHomeLink("window.external.doMovieNavigate(33)", EZFP_VIDEO_CATEGORIES, "Home (Shift+H)", False, False, "", ""))
                    Else
                        vPageHtml.Append(addHeaderNavHomeLink("", EZFP_VIDEO_CATEGORIES, "", True, False, "", ""))
                    End If

                Case VideoPageType.TAG_VIDEOS
                    vPageHtml.Append(addHeaderNavHomeLink("window.external.doMovieNavigate(33)", EZFP_VIDEO_CATEGORIES, "Home (Shift+H)", False, False, "", ""))
            End Select
        End If


        'all videos link
        sLinkText = "Videos"

        ' Built once with an empty script argument and reused by every branch below.
        vidLink = addHeaderNavAllVideosLink("", sLinkText, "", False, False, "", "")

        Select Case typ
            Case VideoPageType.ALL_VIDEOS
                If hideHeaderBar Then
                    vPageHtml.Append(vidLink)
                Else

                    ' Every path in this Select appends vidLink, so an ALL_VIDEOS page always gets
                    ' the Videos link whatever iVideoPage, the criteria or optVidOptions1 hold.
                    Select Case iVideoPage
                        Case 2
                            If hasVideoCriteria Then
                                vPageHtml.Append(vidLink)
                            Else
                                If optVidOptions1.Checked Then
                                    vPageHtml.Append(vidLink)
                                Else
                                    vPageHtml.Append(vidLink)
                                End If
                            End If
                        Case Else
                            vPageHtml.Append(vidLink)
                    End Select
                End If

            Case VideoPageType.PLAYLIST_VIDEOS, _
                 VideoPageType.FOLDER_INFO, _
                 VideoPageType.TAG_VIDEOS, _
                 VideoPageType.MEDIA_GROUP_LIST, _
                 VideoPageType.SEARCH_VIDEOS

                ' Both branches append the same link, so these five types always get it. A typ
                ' outside both Case lists gets no Videos link at all.
                If optVidOptions1.Checked Then
                    vPageHtml.Append(vidLink)
                Else
                    vPageHtml.Append(vidLink)
                End If
        End Select

        'Watch Later link
        If optVidOptions5.Checked And typ = VideoPageType.ALL_VIDEOS Then
            ' The Watch Later link uses the inert form (empty script, True) only when
            ' optVidOptions5 is checked on ALL_VIDEOS. In every other case it navigates with
            ' doMovieNavigate(26) and shows the Shift+W tooltip.
            vPageHtml.Append(addHeaderNavWatchListLink("", "Watch Later", "", True, False, "watchlatermenu", "ezfp-watchlater"))
        Else
            vPageHtml.Append(addHeaderNavWatchListLink("window.external.doMovieNavigate(26)", "Watch Later", "Show watch later (Shift+W)", False, False, "watchlatermenu", "ezfp-watchlater"))
        End If

        'favorite link
        vPageHtml.Append(addFavoriteLink(bViewingVideoFavorites And typ = VideoPageType.ALL_VIDEOS Or bViewingVideoFavoriteFolders And typ = VideoPageType.MEDIA_GROUP_LIST))

        ' In the favorite-link argument above, And binds tighter than Or. The link is therefore
        ' flagged when favorites are viewed on ALL_VIDEOS or favorite folders are viewed on
        ' MEDIA_GROUP_LIST. The Playlists cell pairs with playlistmenudiv.
        vPageHtml.Append("<td id='playlistmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
        vPageHtml.Append("Playlists<span class='smalldownarrow'>&#9660;</span>")
        vPageHtml.Append("</td>")


        'display refresh link
        Select Case typ
            ' When typ is 0 and there are more than 20 entries, the button refreshes everything
            ' with 7. Otherwise it uses 43 and counts the entries in its label: a count of 3 gives
            ' "Refresh videos in 3 folders" and a count of 1 gives "1 folder".
            ' disableRefreshButton is passed through in every case.
            Case 0
                If EZFPCurrentMediaInfo_Videos.Count > 20 Then
                    vPageHtml.Append(addHeaderRefreshLink("window.external.doMovieNavigate(7, """");", "Refresh all videos", disableRefreshButton, False))
                Else
                    vPageHtml.Append(addHeaderRefreshLink("window.external.doMovieNavigate(43, """");", "Refresh videos in " & EZFPCurrentMediaInfo_Videos.Count & " folder" & If(EZFPCurrentMediaInfo_Videos.Count = 1, "", "s"), disableRefreshButton, False))
                End If
            Case 4
                ' When typ is 4 the button uses 47 and is labelled for folders. Any other typ
                ' falls back to the refresh-all command 7.
                vPageHtml.Append(addHeaderRefreshLink("window.external.doMovieNavigate(47, """");", "Refresh folders", disableRefreshButton, False))
            Case Else
                vPageHtml.Append(addHeaderRefreshLink("window.external.doMovieNavigate(7, """");", "Refresh all videos", disableRefreshButton, False))
        End Select

        'add menus for tag
        doAddTagMenuToHeader(vPageHtml, typ = VideoPageType.TAG_VIDEOS)
        ' The tag cell is flagged only on TAG_VIDEOS. The quick-search cell that follows uses slot
        ' 0, the same value passed later to the quick search panel and its script, and its last
        ' argument is True only on ALL_VIDEOS.
        doAddSearchMenuToHeader(vPageHtml)

        'quick search
        addQuickSearchMenuToHeader(vPageHtml, 0, "", showSaveIcon, typ = VideoPageType.ALL_VIDEOS)

        vPageHtml.Append("                </tr> ")
        vPageHtml.Append("            </table> ")
        vPageHtml.Append("            </td> ")

        ' The right-hand cell is always opened. Its inner table is conditional, but the closing
        ' </td> sits outside the If, so the cell closes either way.
        vPageHtml.Append("<td id='ezfp-header-rightcontent' style='overflow:hidden; padding-right:5px;'>")

        If (hideOptions = False) Then
            vPageHtml.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
            vPageHtml.Append("                <tr> ")

            ' Uses the flag computed at the top of the method. The sortmenu id pairs with
            ' sortmenudiv.
            If bShowSortMenu Then
                vPageHtml.Append("<td id='sortmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                vPageHtml.Append("Sort<span class='smalldownarrow'>&#9660;</span>")
                vPageHtml.Append("</td>")
            End If

            ' The View cell appears for the same three types that get a pageviewmenudiv body
            ' below.
            Select Case typ
                Case VideoPageType.ALL_VIDEOS, VideoPageType.PLAYLIST_VIDEOS, VideoPageType.FOLDER_INFO
                    vPageHtml.Append("<td id='pageviewmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                    vPageHtml.Append("View<span class='smalldownarrow'>&#9660;</span>")
                    vPageHtml.Append("</td>")
            End Select

            'add settings icon
            vPageHtml.Append("<td class='ezfp-header-cell-space-icon'>")
            Select Case typ
                Case VideoPageType.ALL_VIDEOS, VideoPageType.PLAYLIST_VIDEOS, VideoPageType.FOLDER_INFO, VideoPageType.SEARCH_VIDEOS, VideoPageType.MEDIA_GROUP_LIST, VideoPageType.TAG_VIDEOS
                    ' Opens the settings icon div with a hover style built from two jQuery
                    ' snippets. The snippets switch the sprite offset between -16px -32px and 0
                    ' -32px, and clicking the icon toggles the display options panel.
                    vPageHtml.Append("<div title=""Display settings"" id=""ezfpoptionsimgicon"" " & addEZFPHdrStyle("$(this).css('background-position','-16px -32px');", "$(this).css('background-position','0 -32px');") & " onclick=""ezfpToggleDisplayOptionsPanel();"" ")
            End Select


            ' This style attribute and the closing angle bracket finish the opening tag started
            ' above. It sets the 16 by 16 sprite at its resting offset.
            vPageHtml.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -32px;""> ")
            vPageHtml.Append("</div>")
            vPageHtml.Append("</td>")
            vPageHtml.Append("                </tr> ")
            vPageHtml.Append("            </table> ")
        End If
        vPageHtml.Append("</td>")
        vPageHtml.Append("</tr></table>")

        'header bar toggle
        vPageHtml.Append("<div id='ezfp-toggle-header-div' title='expand' onclick='toggleVideoHeaderToolbar();'>")
        ' The chevron inside the toggle div is what toggleVideoHeaderToolbar works with on click.
        vPageHtml.Append("<span id='ezfp-toggle-header' class='glyphicon glyphicon-chevron-left' style='margin-top:7px;'></span>")
        vPageHtml.Append("</div>")

        'add events for menus
        vPageHtml.Append("<script type='text/javascript'>")
        ' The menu script is emitted after the header cells and before the menu bodies, and its
        ' second argument follows optVidOptions2.
        doAddMenuJavascript(vPageHtml, optVidOptions2.Checked)
        vPageHtml.Append("</script>")

        'add menu options

        'add sort menu
        Select Case typ
            ' Only the sort body matching the page is written, each from its own builder. For
            ' PLAYLIST_VIDEOS the flag set at the top is False, so that body is skipped.
            Case VideoPageType.ALL_VIDEOS
                If bShowSortMenu Then
                    vPageHtml.Append("<div ")
                    vPageHtml.Append("id='sortmenudiv' ")
                    vPageHtml.Append("class='ezfpmenudiv' ")
                    vPageHtml.Append("onmouseenter='ShowMenu(""sortmenu"")' ")
                    vPageHtml.Append("onmouseleave='HideMenu(""sortmenu"")' ")
                    vPageHtml.Append(">")

                    buildMovieSortMenu(vPageHtml)

                    vPageHtml.Append("</div>")
                End If
            Case VideoPageType.PLAYLIST_VIDEOS
                If bShowSortMenu Then
                    vPageHtml.Append("<div ")
                    vPageHtml.Append("id='sortmenudiv' ")
                    vPageHtml.Append("class='ezfpmenudiv' ")
                    vPageHtml.Append("onmouseenter='ShowMenu(""sortmenu"")' ")
                    vPageHtml.Append("onmouseleave='HideMenu(""sortmenu"")' ")
                    vPageHtml.Append(">")

                    buildVideoPlaylistSortMenu(vPageHtml)

                    vPageHtml.Append("</div>")
                End If
            ' No flag check is needed here, because MEDIA_GROUP_LIST always sets bShowSortMenu to
            ' True in the first Select.
            Case VideoPageType.MEDIA_GROUP_LIST
                vPageHtml.Append("<div ")
                vPageHtml.Append("id='sortmenudiv' ")
                vPageHtml.Append("class='ezfpmenudiv' ")
                vPageHtml.Append("onmouseenter='ShowMenu(""sortmenu"")' ")
                vPageHtml.Append("onmouseleave='HideMenu(""sortmenu"")' ")
                vPageHtml.Append(">")

                buildVideoFolderSortMenu(vPageHtml)

                vPageHtml.Append("</div>")
        End Select

        'add film menu
        vPageHtml.Append("<div ")
        ' Unlike the sort, edit and view bodies, this one and the search, favorites, tag,
        ' playlist, add and video-tools bodies below are written for every typ.
        vPageHtml.Append("id='allvideosmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""allvideosmenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""allvideosmenu"")' ")
        vPageHtml.Append(">")

        buildAllVideoMenu(vPageHtml)

        vPageHtml.Append("</div>")


        'build search menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='searchmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""searchmenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""searchmenu"")' ")
        vPageHtml.Append(">")

        ' The search menu is built with zero and False arguments regardless of typ.
        buildMovieSearchMenu(vPageHtml, 0, 0, False, False)

        vPageHtml.Append("</div>")

        'build favorites menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='favoritemenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""favoritemenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""favoritemenu"")' ")
        vPageHtml.Append(">")

        ' The favorites body always uses 0 as its second argument.
        buildFavoritesMenu(vPageHtml, 0)

        vPageHtml.Append("</div>")

        'build tag menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='tagmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""tagmenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""tagmenu"")' ")
        vPageHtml.Append(">")

        ' The tag body is built with 0 for every page type.
        buildTagMenu(vPageHtml, 0)

        vPageHtml.Append("</div>")

        'playlist menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='playlistmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""playlistmenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""playlistmenu"");' ")
        vPageHtml.Append(">")

        ' The playlist body is built with fixed arguments, independent of typ.
        buildMoviePlaylistMenu(vPageHtml, 0, 0, False)

        vPageHtml.Append("</div>")

        'add menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='addmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        vPageHtml.Append("onmouseenter='ShowMenu(""addmenu"")' ")
        vPageHtml.Append("onmouseleave='HideMenu(""addmenu"")' ")
        vPageHtml.Append(">")

        ' The add menu body is built with 2.
        buildAddMenu(vPageHtml, 2)

        vPageHtml.Append("</div>")

        'add video tools menu
        vPageHtml.Append("<div ")
        vPageHtml.Append("id='videotoolsmenudiv' ")
        vPageHtml.Append("class='ezfpmenudiv' ")
        ' If the page script has set ezfp_menu_click_event, the next hover clears it instead of
        ' showing the menu. One mouseenter after that flag is raised is therefore swallowed.
        vPageHtml.Append("onmouseenter='if(ezfp_menu_click_event){ezfp_menu_click_event = false;}else{ShowMenu(""videotoolsmenu"");}' ")
        vPageHtml.Append("onmouseleave='HideMenu(""videotoolsmenu"")' ")
        vPageHtml.Append(">")

        ' typ is passed through so the builder can decide which items carry the extra tools class.
        buildVideoToolsMenu(vPageHtml, typ)

        vPageHtml.Append("</div>")


        'edit menu
        Select Case typ
            ' Written only for ALL_VIDEOS, matching the Edit header cell. The builder receives
            ' EditMenuMediaType.MOVIE.
            Case VideoPageType.ALL_VIDEOS
                vPageHtml.Append("<div ")
                vPageHtml.Append("id='editmenudiv' ")
                vPageHtml.Append("class='ezfpmenudiv' ")
                vPageHtml.Append("onmouseenter='ShowMenu(""editmenu"")' ")
                vPageHtml.Append("onmouseleave='HideMenu(""editmenu"")' ")
                vPageHtml.Append(">")

                buildEditMenu(vPageHtml, EditMenuMediaType.MOVIE)

                vPageHtml.Append("</div>")
        End Select


        'add page view menu options
        Select Case typ
            ' A nested Select maps each of the three view-capable page types to its
            ' PageViewMenuType.
            Case VideoPageType.ALL_VIDEOS, VideoPageType.PLAYLIST_VIDEOS, VideoPageType.FOLDER_INFO
                vPageHtml.Append("<div ")
                vPageHtml.Append("id='pageviewmenudiv' ")
                vPageHtml.Append("class='ezfpmenudiv' ")
                vPageHtml.Append("onmouseenter='ShowMenu(""pageviewmenu"")' ")
                vPageHtml.Append("onmouseleave='HideMenu(""pageviewmenu"")' ")
                vPageHtml.Append(">")

                Select Case typ
                    Case VideoPageType.ALL_VIDEOS
                        buildPageViewMenu(vPageHtml, PageViewMenuType.VIDEOS)
                    Case VideoPageType.PLAYLIST_VIDEOS
                        buildPageViewMenu(vPageHtml, PageViewMenuType.VIDEO_PLAYLIST)
                    Case VideoPageType.FOLDER_INFO
                        buildPageViewMenu(vPageHtml, PageViewMenuType.VIDEO_FOLDER)

                End Select

                ' After this, the quick search panel and its script are appended using slot 0, the
                ' same slot used by the header's quick-search cell.
                vPageHtml.Append("</div>")
        End Select

        'add quick search panel
        doAddQuickSearchPanel(vPageHtml, 0)

        'add qs javascript
        doAddQuickSearchJS(vPageHtml, 0)

    End Sub
#End Region

#Region "File Menu Cmds"


    ''' <summary>
    ''' Does not run the command. It records EDIT_MENU and cmd in the navigation data for the
    ''' current mediaType and enables that type's timer, so the work happens on a later tick. If
    ''' mediaType is neither movies nor pictures, nothing is stored.
    ''' </summary>
    Public Sub doEditMenuCommandWrapper(ByVal cmd As Integer)
        Select Case mediaType
            Case mediaTypes.movies 'videos
                ezfpVideoNavigationData.key = VideoHeaderLinkType.EDIT_MENU
                ezfpVideoNavigationData.cmd = cmd
                tmrNavMovies.Enabled = True
            Case mediaTypes.pictures 'images
                ezfpImageNavigationData.key = VideoHeaderLinkType.EDIT_MENU
                ezfpImageNavigationData.cmd = cmd
                tmrNavImages.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Acts on the current mediaType. Cut, copy and delete are skipped when nothing is selected,
    ''' and paste is skipped unless allowMediaPaste permits it, so an empty selection never reaches
    ''' the file-operation helpers.
    ''' </summary>
    Public Sub doEditMenuCommand(ByVal cmd As Integer)
        Select Case mediaType
            Case mediaTypes.movies
                Select Case cmd
                    Case EditMenuCmd.CUT
                        ' Exit Select leaves only the inner Select, which then ends the method
                        ' without an action.
                        If videogrid_getSelectedGridRowsCount() <= 0 Then Exit Select
                        Me.doCopyCutVideo(ezfpFileOperations.cut)
                    Case EditMenuCmd.COPY
                        If videogrid_getSelectedGridRowsCount() <= 0 Then Exit Select
                        Me.doCopyCutVideo(ezfpFileOperations.copy)
                    Case EditMenuCmd.PASTE
                        ' The video branch checks mediaTypes.movie, while the outer Select tests
                        ' mediaTypes.movies.
                        If Not allowMediaPaste(mediaTypes.movie) Then Exit Select
                        Me.doPasteVideoFromClipboard(False)
                    Case EditMenuCmd.DELETE
                        If videogrid_getSelectedGridRowsCount() <= 0 Then Exit Select
                        Me.deleteVideo("", -1)
                    Case EditMenuCmd.SELECTALL
                        Me.doSelectAllMovies()
                    ' With no selection, inverting would select everything anyway, so
                    ' doSelectAllMovies is called directly.
                    Case EditMenuCmd.INVERTSELECTION
                        If videogrid_getSelectedGridRowsCount() > 0 Then
                            Me.doInvertMovieSelection()
                        Else
                            Me.doSelectAllMovies()
                        End If
                End Select
            Case mediaTypes.pictures
                Select Case cmd
                    Case EditMenuCmd.CUT
                        ' Picture commands are routed through handlePictureContextMenu using the
                        ' context-menu command codes, so the Edit menu and the right-click menu
                        ' share one path.
                        If (getSelectedImages_Count() > 0) Then Me.handlePictureContextMenu(frmMain.ContextMenuCmds.CONTEXT_MENU_CUTIMAGE)

                    Case EditMenuCmd.COPY
                        If (getSelectedImages_Count() > 0) Then Me.handlePictureContextMenu(frmMain.ContextMenuCmds.CONTEXT_MENU_COPYIMAGE)
                    Case EditMenuCmd.PASTE
                        If Not allowMediaPaste(mediaTypes.picture) Then Exit Select
                        Me.handlePictureContextMenu(frmMain.ContextMenuCmds.CONTEXT_MENU_PASTEIMAGE)
                    Case EditMenuCmd.DELETE
                        If (getSelectedImages_Count() > 0) Then Me.handlePictureContextMenu(frmMain.ContextMenuCmds.CONTEXT_MENU_DELETE)
                    Case EditMenuCmd.SELECTALL
                        Me.doSelectAllPictures()
                    Case EditMenuCmd.INVERTSELECTION
                        ' Same fallback as for videos: with nothing selected, invert becomes
                        ' select all.
                        If (getSelectedImages_Count() > 0) Then
                            Me.doInvertImageSelection()
                        Else
                            Me.doSelectAllPictures()
                        End If
                End Select
        End Select
    End Sub


#End Region

#Region "Build Menu"


    'create and add video tools menu
    Public Sub buildVideoToolsMenu(ByRef vPageHTML As StringBuilder, typ As Integer)

        ' The extra ezfpvideotoolsmenu class is added only for ALL_VIDEOS, PLAYLIST_VIDEOS and
        ' FOLDER_INFO. On other pages the first four items lack it. Or is used here, so all three
        ' comparisons are evaluated.
        Dim sVTClass As String = If(typ = VideoPageType.ALL_VIDEOS Or typ = VideoPageType.PLAYLIST_VIDEOS Or typ = VideoPageType.FOLDER_INFO, " ezfpvideotoolsmenu", "")

        vPageHTML.Append("<ol class=""mnucc"">")

        'create video tool menu options
        vPageHTML.Append("<li class=""mnutc" & sVTClass & """ data-vt=""" & VideoTools.SCREENSHOT & """>")
        ' Each item's data-vt holds its VideoTools value, and the same value indexes
        ' EZFP_VIDEO_TOOL_DESCRIPTIONS for the label. The two must stay in step.
        vPageHTML.Append("<span class=""mnut"">" & EZFP_VIDEO_TOOL_DESCRIPTIONS(VideoTools.SCREENSHOT) & "</span>")
        vPageHTML.Append("</li>")

        vPageHTML.Append("<li class=""mnutc" & sVTClass & """ data-vt=""" & VideoTools.VIDEO_TRIM & """>")
        vPageHTML.Append("<span class=""mnut"">" & EZFP_VIDEO_TOOL_DESCRIPTIONS(VideoTools.VIDEO_TRIM) & "</span>")
        vPageHTML.Append("</li>")

        vPageHTML.Append("<li class=""mnutc" & sVTClass & """ data-vt=""" & VideoTools.VIDEO_SPEED_ADJUST & """>")
        vPageHTML.Append("<span class=""mnut"">" & EZFP_VIDEO_TOOL_DESCRIPTIONS(VideoTools.VIDEO_SPEED_ADJUST) & "</span>")
        vPageHTML.Append("</li>")

        vPageHTML.Append("<li class=""mnutc" & sVTClass & """ data-vt=""" & VideoTools.THUMBNAIL_CONTACTSHEET & """>")
        vPageHTML.Append("<span class=""mnut"">" & EZFP_VIDEO_TOOL_DESCRIPTIONS(VideoTools.THUMBNAIL_CONTACTSHEET) & "</span>")
        vPageHTML.Append("</li>")

        ' The spacer separates the four tools from the settings entry.
        vPageHTML.Append(doAddMenuSpacer())

        ' The settings item always carries ezfpvideotoolsmenu, whatever typ the first four items
        ' were given.
        vPageHTML.Append("<li class=""mnutc ezfpvideotoolsmenu"" data-vt=""" & VideoTools.SETTINGS & """>")
        vPageHTML.Append("<span class=""mnut"">" & EZFP_VIDEO_TOOL_DESCRIPTIONS(VideoTools.SETTINGS) & "</span>")
        vPageHTML.Append("</li>")

        vPageHTML.Append("</ol>")

    End Sub

    ''' <summary>
    ''' The mediatype argument does not change the markup. Every item gets the ezfpeditmenu class
    ''' and a data-hk number from 1 to 6 in menu order.
    ''' </summary>
    Public Sub buildEditMenu(ByRef vPageHTML As StringBuilder, ByVal mediatype As Integer)

        'create menu options
        vPageHTML.Append("<ol class=""mnucc"" style=""width:150px !important;"">")

        'cut
        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""1"">")
        ' The shortcut text in the nested mnut-hk span is display text only. Nothing here binds
        ' the key.
        vPageHTML.Append("<span class=""mnut"">" & "Cut" & "<span class=""mnut-hk"">Ctrl+X</span></span>")
        vPageHTML.Append("</li>")
        'copy
        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""2"">")
        vPageHTML.Append("<span class=""mnut"">" & "Copy" & "<span class=""mnut-hk"">Ctrl+C</span></span>")
        vPageHTML.Append("</li>")
        'paste
        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""3"">")
        vPageHTML.Append("<span class=""mnut"">" & "Paste" & "<span class=""mnut-hk"">Ctrl+V</span></span>")
        vPageHTML.Append("</li>")
        'delete   
        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""4"">")
        vPageHTML.Append("<span class=""mnut"">" & "Delete" & "<span class=""mnut-hk"">Del</span></span>")
        vPageHTML.Append("</li>")

        ' The divider splits the clipboard commands from the selection commands.
        vPageHTML.Append(doAddMenuSpacer())

        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""5"">")
        vPageHTML.Append("<span class=""mnut"">" & "Select All" & "<span class=""mnut-hk"">Ctrl+A</span></span>")
        vPageHTML.Append("</li>")
        vPageHTML.Append("<li class=""mnutc ezfpeditmenu"" data-hk=""6"">")
        ' Invert Selection is the only item with no shortcut span.
        vPageHTML.Append("<span class=""mnut"">" & "Invert Selection" & "</span>")
        vPageHTML.Append("</li>")



        vPageHTML.Append("</ol>")
    End Sub
    ''' <summary>
    ''' Returns one list item holding a divider div. It is shared by the video tools and edit menus
    ''' so their separators look the same.
    ''' </summary>
    Public Function doAddMenuSpacer() As String
        Return "<li><div class='mnus'></div></li>"
    End Function
#End Region


End Class
