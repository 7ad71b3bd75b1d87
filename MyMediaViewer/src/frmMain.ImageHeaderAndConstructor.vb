' Builds the HTML header toolbar for the picture pages, appending markup to a StringBuilder the
' caller owns, and holds the form-wide state fields and the form constructor.
' doGenerateImageHeader is the main path. It chooses the header sections from iImagePage and
' stitches together small helpers that each return or append one table cell. As a side effect it
' also sets the shared slideshow fields g_picslideshowParams, g_slideshowmenutitle and
' g_slideshowmenutext. The click handlers in the markup call window.external methods or
' window.navigate with command strings, so the page depends on a script host object being present.
' The constructor resets flags and allocates the background worker arrays before
' InitializeComponent, then turns on double buffering.
Imports System.Threading
Imports System.Text.RegularExpressions
Imports MadMilkman.Ini
Imports AxWMPLib
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Timers
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Partial Class frmMain
    Inherits EZFPExtendedForm

#Region "Multi-Thread Declarations"

    ' Video Wizard step tracking
    Public EZProcVideoSceneCount As Integer = 2
    Public EZProcVideoSceneCurrentPosition As Integer = 0

    'Picture content check for add picture/video wizards
    Public EZFPInputFieldID As String = ""
    Public EZFPHasClipboardImage As Integer = 0
    Public EZFPHasClipboardVideo As Integer = 0
    Public runGetImageContentStats As Boolean = False
    Public runGetVideoContentStats As Boolean = False
    Public bCancelMetaDataImport As Boolean = False

    ' Media Add Wizard step tracking
    Public videoWizardStep As Integer = 0
    Public imageWizardStep As Integer = 0

    'Context menu for custom buttons
    Public isClipItemContextMenu As Boolean = False

    Private _ezfpClipboardObject As New ezfpClipboardObject

    Public QA_CustomizableContextMenuStrip As New CustomizableContextMenuStrip

#End Region

#Region "Execute App BackgroundWorker"
    ''' <summary>
    ''' ReadOnly so that every SyncLock on this object always locks the same instance.
    ''' </summary>
    Private ReadOnly myDataLock As New Object

    Private ReadOnly myImageDataLock As New Object

    Private ReadOnly myVideoSceneLock As New Object

#End Region

    Public meDockedControlHover As eDockedControlHover = eDockedControlHover.GotMouse
    Public meControlHover As eControlHover = eControlHover.GotMouse

    Public refreshCurrentVideos As Boolean = False
    Public bChangingPictureISOLayout As Boolean = False

    Public mouseEvent As eMouseEvent = eMouseEvent.MouseEnters

    Public bMouseTopDockedBorder As Boolean = False
    Public bMouseTopBorder As Boolean = False

    Public WithEvents BS As New BuildString

    Public hasVideoTransitionImage As Boolean = False
    Public hasImageTransitionImage As Boolean = False
    Public favoriteImageFolders As New Collection
    Public favoriteVideoFolders As New Collection

    Public currentImagePagePosition As Integer = 0

    Public bLoadingImagePage As Boolean = False

    Public bloadingPictures As Boolean = False

    Public currentVideoCategory As String = ""
    ''' <summary>
    ''' Starts at -1, as the picture category ID at 83 also does.
    ''' </summary>
    Public currentVideoCategoryID As Integer = -1
    Public currentPictureCategory As String = ""
    Public currentPictureCategoryID As Integer = -1
    Public currentPictureFolderID As String = ""
    Public currentVideoFolderID As String = ""
    ''' <summary>
    ''' Starts at -1 and is set back to -1 in New, along with currentImageTagPosition.
    ''' </summary>
    Public currentVideoTagPosition As Integer = -1
    Public selectVideoTagByID As String = ""
    Public currentImageTagPosition As Integer = -1
    Public selectImageTagByID As String = ""

    Public bEZFPVideoViewChanged As Boolean = False
    Public bEZFPImageViewChanged As Boolean = False

    Public bLaunchBookmarkPlayer As Boolean = False

#Region "Media Tag Management"

    Public currentPictureID As Long = 0

    ''' <summary>
    ''' The Integer id widens to the Long field without loss.
    ''' </summary>
    Public Sub setPictureContextID(id As Integer)
        currentPictureID = id
    End Sub

    Public multiFolderShowAllImages As Boolean = False

    Public bEZFPCheckingImagesVisible As Boolean = False

    Public cachenavpage As Integer = 0

#End Region

    ''' <summary>
    ''' Appends the whole picture header in a fixed order: the menu overlay, the optional navbar
    ''' cover, the header div, and a left cell holding the Add menu plus, on the images page, the
    ''' Edit, star and pin cells. Then come the center and right cells chosen by iImagePage, the
    ''' closing tags, the collapse toggle, and the dropdown menus chosen by inType. It ends with the
    ''' quick search panel and its script. With the default inType of -1, no dropdown menus are
    ''' generated.
    ''' </summary>
    Public Sub doGenerateImageHeader(ByRef vPageHTML As System.Text.StringBuilder, Optional noimages As Boolean = False, Optional category As String = "", Optional headerDisplayName As String = "", Optional path As String = "",
        Optional picdisplayName As String = "", Optional addBackHeaderLink As Boolean = False, Optional hideOptions As Boolean = False, Optional hideHeaderBar As Boolean = False,
         Optional inType As Integer = -1, Optional disableRefreshButton As Boolean = False)


        ' Set only when there is exactly one navigation entry and its category is the favorites
        ' folder group. It is forwarded to doGenerateImageHeaderMenus.
        Dim bIsFavorites As Boolean = False

        Dim bIsQuickAccessFolders As Boolean = False

        ' Passed to doGenerateImageHeaderMenus as False; nothing in this method changes it.
        Dim bMultiFolder As Boolean = False

        ' The overlay is appended before any header markup, so it comes first in the page.
        doAddMenuOverlay(vPageHTML)

        ' Puts an extra navbar div at z-index 300 with the black0 background ahead of the real
        ' header.
        If hideHeaderBar Then
            vPageHTML.Append("<div class='ezfp-header-navbar' style='z-index:300; background: url(../graphics/black0.png);'></div>")
        End If

        ' The cells below go inside whatever doEZFPHdrDiv opens. The "</tr></table>" appended
        ' after the Select Case has to match it.
        vPageHTML.Append(doEZFPHdrDiv())

        vPageHTML.Append("<td style='padding-left:5px;'>")
        vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")

        vPageHTML.Append("                <tr> ")

        vPageHTML.Append(addPictureAddMenu())

        ' The Edit menu, the favorites detection and the star and pin cells appear only on the
        ' images page.
        If iImagePage = IMAGE_PAGE_IMAGES Then
            vPageHTML.Append("<td id='editmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")

            ' Build Edit main image menu
            vPageHTML.Append(doCreateEditMenu())

            vPageHTML.Append("</td>")

            ' With more than one navigation entry, both flags stay False, even if one of the
            ' entries is favorites.
            If imgnavigationObj.Count = 1 Then
                If imgnavigationObj.Item(0).category = EZFP_FAVORITE_FOLDERS Then
                    bIsFavorites = True
                ElseIf imgnavigationObj.Item(0).category = EZFP_QUICKACCESS_FOLDERS Then
                    bIsQuickAccessFolders = True
                End If
            End If

            ' Image top folder add to favorite button / remove favorite button (if single folder or favorites are the only group in a multi-group)
            If EZFPCurrentMediaInfo_Images.Count = 1 Then
                ' The star cell is left out while the favorites are already on screen.
                ' doFolderCommand(1) backs the star and doFolderCommand(2) backs the pin.
                If bViewingImageFavorites = False Then
                    vPageHTML.Append("<td title='Add folder to favorites' class='ezfp-header-cell-space ezfp-hover ezfp-header-cell-addpad' onclick='window.external.doFolderCommand(1);'>")
                    vPageHTML.Append("<span class='glyphicon glyphicon-star'></span>")
                    vPageHTML.Append("</td>")
                End If
                ' The pin is hidden when the single navigation entry is the quick access group.
                If bIsQuickAccessFolders = False Then
                    vPageHTML.Append("<td title='Pin folder to quick access' class='ezfp-header-cell-space ezfp-hover ezfp-header-cell-addpad' onclick='window.external.doFolderCommand(2);'>")
                    vPageHTML.Append("<span class='glyphicon glyphicon-pushpin'></span>")
                    vPageHTML.Append("</td>")
                End If
            End If

        End If

            ' These close the left cell's inner table on every page kind, whether or not the
            ' images-page cells were added.
            vPageHTML.Append("                </tr> ")
            vPageHTML.Append("            </table> ")
        vPageHTML.Append("</td>")

        ' Each branch writes a center cell with navigation, slideshow, refresh, tags, searches and
        ' quick search, then a right cell with options and help. The branches differ in which
        ' items are active or disabled.
        Select Case iImagePage
            Case IMAGE_PAGE_CATEGORIES
                ' Add navigation menus
                vPageHTML.Append("<td class='cell-center' width='100%'> ")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")
                ' For search results, Home stays clickable and a selected "Search Results" cell
                ' follows it. Otherwise Home itself is rendered as the selected item, with no
                ' click script.
                If noimages Then
                    vPageHTML.Append(addHeaderNavHomeLink("window.external.doHomePictures()", EZFP_IMAGE_CATEGORIES, "Home (Shift+H)", False, False, "", ""))

                    vPageHTML.Append("<td class='ezfp-header-cell-space ezfp-header-selected ezfpmenubar-selected'>")
                    vPageHTML.Append("Search Results")
                    vPageHTML.Append("</td>")

                Else
                    vPageHTML.Append(addHeaderNavHomeLink("", EZFP_IMAGE_CATEGORIES, "", True, False, "", ""))
                End If

                vPageHTML.Append(addQuickAccessFolderLink())
                vPageHTML.Append(addFavoriteLink(False))

                ' addSlideshowMenuToHeader returns a fixed string. Setting the title before the
                ' call and the text after it therefore does not change the appended markup.
                g_slideshowmenutitle = "Play slideshow of selected categories. If none are selected, all categories will be used."
                vPageHTML.Append(addSlideshowMenuToHeader())
                g_slideshowmenutext = "Play category slideshow"
                ' For the categories page, cmd 3 is paired with mdata "Categories" and a total
                ' count of 0.
                g_picslideshowParams.cmd = 3
                g_picslideshowParams.mdata = "Categories"
                g_picslideshowParams.totalcnt = 0
                g_picslideshowParams.mcmd = 0

                ' This refresh goes through window.navigate with a "REFRESHCATEGORIES:" command
                ' string instead of a window.external call.
                vPageHTML.Append(addHeaderRefreshLink("window.navigate(""REFRESHCATEGORIES:"");", "Refresh categories", disableRefreshButton, False))

                ' Image Tag menu
                doAddTagMenuToHeader(vPageHTML, False)

                ' Image Saved searches menu
                doAddSearchMenuToHeader(vPageHTML)

                ' Image Quick Search control (Arg1 is for image=1 vs videos=2)
                addQuickSearchMenuToHeader(vPageHTML, 1, "", False, True)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("            </td> ")

                ' Right content placeholder (space between left and center)
                vPageHTML.Append("<td id='ezfp-header-rightcontent' style='overflow:hidden; padding-right:5px;'>")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")

                vPageHTML.Append("<td class='ezfp-header-cell-space-icon'>")
                ' hideOptions drops only the settings icon. Its td is still written, so the cell
                ' count of the row does not change.
                If hideOptions = False Then
                    vPageHTML.Append("<div title=""Display settings"" id=""ezfpoptionsimgicon"" " &
                                     addEZFPHdrStyle("$(this).css('background-position','-16px -32px');",
                                                      "$(this).css('background-position','0 -32px');") & " onclick=""ezfpToggleDisplayOptionsPanel();"" ")
                    ' The two jQuery snippets given to addEZFPHdrStyle swap the sprite between
                    ' -16px -32px and the resting 0 -32px.
                    vPageHTML.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -32px;""> ")
                    vPageHTML.Append("</div>")
                End If
                vPageHTML.Append("</td>")

                doGenerateEZFPHelpIcon(vPageHTML, 3)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("</td>")

            Case IMAGE_PAGE_FOLDERS
                vPageHTML.Append("<td class='cell-center' width='100%'> ")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")

                vPageHTML.Append(addHeaderNavHomeLink("window.external.doHomePictures()", EZFP_IMAGE_CATEGORIES, "Home (Shift+H)", False, False, "", ""))

                vPageHTML.Append(addQuickAccessFolderLink())
                vPageHTML.Append(addFavoriteLink(bViewingImageFavoriteFolders))

                g_slideshowmenutitle = "Play folder slideshow"

                vPageHTML.Append(addSlideshowMenuToHeader())
                g_slideshowmenutext = "Play folder slideshow"
                ' IIf evaluates both branches and returns Object. A non-empty fpath such as
                ' "C:\Pics" gives cmd 1 with mdata "C:\Pics". An empty fpath gives cmd 2 with
                ' mdata set to the category argument.
                g_picslideshowParams.cmd = IIf(currentinavData.fpath.Length > 0, 1, 2)
                g_picslideshowParams.mdata = IIf(currentinavData.fpath.Length > 0, currentinavData.fpath, category)
                g_picslideshowParams.totalcnt = 0
                g_picslideshowParams.mcmd = 0

                ' And evaluates all three operands. A single plain category refreshes that
                ' category's folders, several entries refresh the multi-folder view, and favorites
                ' or quick access get a disabled refresh with no script.
                If imgnavigationObj.Count = 1 And Not currentinavData.favoritefolders And Not currentinavData.quickaccess Then
                    vPageHTML.Append(addHeaderRefreshLink("window.external.doRefreshCategoryFolders(""" & currentinavData.category & """);", "Refresh folders", disableRefreshButton, False))
                ElseIf Not currentinavData.favoritefolders And Not currentinavData.quickaccess Then
                    vPageHTML.Append(addHeaderRefreshLink("window.external.doRefreshMultiFolder();", "Refresh folders", disableRefreshButton, False))
                Else
                    vPageHTML.Append(addHeaderRefreshLink("", "", True, False))
                End If

                doAddTagMenuToHeader(vPageHTML, False)

                doAddSearchMenuToHeader(vPageHTML)


                ' Image Quick Search control (Arg1 is for image=1 vs videos=2)
                addQuickSearchMenuToHeader(vPageHTML, 1, "", False, True)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")

                vPageHTML.Append("            </td> ")

                ' Right content placeholder (space between left and center)
                vPageHTML.Append("<td id='ezfp-header-rightcontent' style='overflow:hidden; padding-right:5px;'>")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")
                ' The folders page offers Sort but not the View menu the images page has.
                vPageHTML.Append("<td id='sortmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                vPageHTML.Append("Sort<span class='smalldownarrow'>&#9660;</span>")
                vPageHTML.Append("</td>")

                vPageHTML.Append("<td class='ezfp-header-cell-space-icon'>")
                If hideOptions = False Then
                    vPageHTML.Append("<div title=""Display settings"" id=""ezfpoptionsimgicon"" " &
                                     addEZFPHdrStyle("$(this).css('background-position','-16px -32px');",
                                                      "$(this).css('background-position','0 -32px');") & " onclick=""ezfpToggleDisplayOptionsPanel();"" ")
                    vPageHTML.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -32px;""> ")
                    vPageHTML.Append("</div>")
                End If
                vPageHTML.Append("</td>")

                doGenerateEZFPHelpIcon(vPageHTML, 3)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("</td>")

            Case IMAGE_PAGE_IMAGES
                vPageHTML.Append("<td class='cell-center' width='100%'> ")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")

                vPageHTML.Append(addHeaderNavHomeLink("window.external.doHomePictures()", EZFP_IMAGE_CATEGORIES, "Home (Shift+H)", False, False, "", ""))

                vPageHTML.Append(addQuickAccessFolderLink())
                vPageHTML.Append(addFavoriteLink(bViewingImageFavorites))

                vPageHTML.Append(addSlideshowMenuToHeader())
                ' For "Slideshow Images" only cmd is set, to 6. The title, text, mdata and
                ' totalcnt keep whatever an earlier header left in them.
                If path <> "Slideshow Images" Then
                    g_slideshowmenutitle = "Play slideshow of " & picdisplayName
                    g_slideshowmenutext = "Play image slideshow"
                    g_picslideshowParams.cmd = 1
                    g_picslideshowParams.mdata = path
                    g_picslideshowParams.totalcnt = totalPictureCount
                    g_picslideshowParams.mcmd = 0
                Else
                    g_picslideshowParams.cmd = 6
                End If

                ' When refresh is not allowed but the path is "SHOWFAVPICS", the flag is switched
                ' on. The next header built for this page then takes the first branch, while this
                ' one refreshes through doShowFavorites(0, 1). Any other case gets a disabled
                ' refresh.
                If bEZFPAllowImageRefresh Then
                    vPageHTML.Append(addHeaderRefreshLink("window.external.doRefreshImages();", "Refresh images", disableRefreshButton, True))
                ElseIf path = "SHOWFAVPICS" Then
                    bEZFPAllowImageRefresh = True ' To allow going into the favorites if a favorite folder was added/removed
                    vPageHTML.Append(addHeaderRefreshLink("window.external.doShowFavorites(0, 1);", "Refresh images", disableRefreshButton, True))
                Else
                    vPageHTML.Append(addHeaderRefreshLink("", "", True, True))
                End If

                ' Image Tag menu
                doAddTagMenuToHeader(vPageHTML, False)

                ' Image Saved searches menu
                doAddSearchMenuToHeader(vPageHTML)

                ' Image Quick Search control (Arg1 is for image=1 vs videos=2)
                addQuickSearchMenuToHeader(vPageHTML, 1, "", (filterpics = "SEARCHFILTER" Or g_PictureSavedSearch <> "") And totalPictureCount > 0, True)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("            </td> ")

                ' Right content placeholder (space between left and center)
                vPageHTML.Append("<td id='ezfp-header-rightcontent' style='overflow:hidden; padding-right:5px;'>")
                ' On the images page, hideOptions removes the whole right table (Sort, View,
                ' settings and help), not just the icon. The surrounding td is still closed below.
                If hideOptions = False Then
                    vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                    vPageHTML.Append("                <tr> ")
                    vPageHTML.Append("<td id='sortmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                    vPageHTML.Append("Sort<span class='smalldownarrow'>&#9660;</span>")
                    vPageHTML.Append("</td>")

                    vPageHTML.Append("<td id='pageviewmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
                    vPageHTML.Append("View<span class='smalldownarrow'>&#9660;</span>")
                    vPageHTML.Append("</td>")

                    vPageHTML.Append("<td class='ezfp-header-cell-space-icon'>")
                    vPageHTML.Append("<div title=""Display settings"" id=""ezfpoptionsimgicon"" " &
                                     addEZFPHdrStyle("$(this).css('background-position','-16px -32px');",
                                                      "$(this).css('background-position','0 -32px');") & " onclick=""ezfpToggleDisplayOptionsPanel();"" ")
                    vPageHTML.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -32px;""> ")
                    vPageHTML.Append("</div>")
                    vPageHTML.Append("</td>")

                    doGenerateEZFPHelpIcon(vPageHTML, 3)


                    vPageHTML.Append("                </tr> ")
                    vPageHTML.Append("            </table> ")
                End If
                vPageHTML.Append("</td>")

            ' For this page kind the Tags menu is passed True so it renders as selected. The
            ' refresh button is always disabled, and the settings icon is written regardless of
            ' hideOptions.
            Case 3
                vPageHTML.Append("<td class='cell-center' width='100%'> ")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")

                vPageHTML.Append(addHeaderNavHomeLink("window.external.doHomePictures()", EZFP_IMAGE_CATEGORIES, "Home (Shift+H)", False, False, "", ""))

                vPageHTML.Append(addQuickAccessFolderLink())
                vPageHTML.Append(addFavoriteLink(False))

                vPageHTML.Append(addSlideshowMenuToHeader())

                vPageHTML.Append(addHeaderRefreshLink("", "", True, False))

                ' Image Tag menu
                doAddTagMenuToHeader(vPageHTML, True)

                ' Image Saved searches menu
                doAddSearchMenuToHeader(vPageHTML)

                ' Image Quick Search control (Arg1 is for image=1 vs videos=2)
                addQuickSearchMenuToHeader(vPageHTML, 1, "", False, True)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("            </td> ")

                ' Right content placeholder (space between left and center)
                vPageHTML.Append("<td id='ezfp-header-rightcontent' style='overflow:hidden; padding-right:5px;'>")
                vPageHTML.Append("            <table cellpadding='0' cellspacing='0' class='ezfp-header-table'> ")
                vPageHTML.Append("                <tr> ")

                vPageHTML.Append("<td class='ezfp-header-cell-space-icon'>")
                vPageHTML.Append("<div title=""Display settings"" id=""ezfpoptionsimgicon"" " &
                                 addEZFPHdrStyle("$(this).css('background-position','-16px -32px');",
                                                  "$(this).css('background-position','0 -32px');") & " onclick=""ezfpToggleDisplayOptionsPanel();"" ")
                vPageHTML.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -32px;""> ")
                vPageHTML.Append("</div>")
                vPageHTML.Append("</td>")

                doGenerateEZFPHelpIcon(vPageHTML, 3)

                vPageHTML.Append("                </tr> ")
                vPageHTML.Append("            </table> ")
                vPageHTML.Append("</td>")
        End Select

        ' Closes the table left open by doEZFPHdrDiv and the cells above.
        vPageHTML.Append("</tr></table>")

        ' Append header expand/collapse button
        vPageHTML.Append("<div id='ezfp-toggle-header-div' title='expand' onclick='toggleImageHeaderToolbar();'>")
        vPageHTML.Append("<span id='ezfp-toggle-header' class='glyphicon glyphicon-chevron-left' style='margin-top:7px;'></span>")
        vPageHTML.Append("</div>")

        ' inType 1 and 4 pass identical flags, as do 2 and 5. Only 3 sets the first three flags
        ' True. Any other value, including the default -1, adds no menus.
        Select Case inType
            Case 1
                doGenerateImageHeaderMenus(vPageHTML, False, False, False, False, bMultiFolder, bIsFavorites, bIsQuickAccessFolders)
            Case 2
                doGenerateImageHeaderMenus(vPageHTML, False, False, False, True, bMultiFolder, bIsFavorites, bIsQuickAccessFolders)
            Case 3
                doGenerateImageHeaderMenus(vPageHTML, True, True, True, False, bMultiFolder, bIsFavorites, bIsQuickAccessFolders)
            Case 4
                doGenerateImageHeaderMenus(vPageHTML, False, False, False, False, bMultiFolder, bIsFavorites, bIsQuickAccessFolders)
            Case 5
                doGenerateImageHeaderMenus(vPageHTML, False, False, False, True, bMultiFolder, bIsFavorites, bIsQuickAccessFolders)
        End Select

        ' The panel and its script are appended last, with type 1 for images.
        doAddQuickSearchPanel(vPageHTML, 1)
        doAddQuickSearchJS(vPageHTML, 1)

    End Sub



    ''' <summary>
    ''' The up-arrow item is added only while tbNavBack is enabled and carries data-idx 2000. The
    ''' 20px spacer is always appended.
    ''' </summary>
    Private Sub doAddNavHistoryBreadCrumb(ByRef vPageHTML As System.Text.StringBuilder)

        If tbNavBack.Enabled Then
            vPageHTML.Append("<span class=""ezfp-breadcrumb-menu-itm ezfp-breadcrumb-menu-arrow glyphicon glyphicon-arrow-up"" title=""up one level"" data-idx=""2000""></span>")
        End If
        vPageHTML.Append("<span style=""margin-right:20px;""></span>")

    End Sub

    ''' <summary>
    ''' The home crumb uses data-idx -1 and is always followed by a "&amp;gt;" divider, so a further
    ''' crumb is expected after it.
    ''' </summary>
    Private Sub doAddNavHomeCategoriesBreadCrumb(ByRef vPageHTML As System.Text.StringBuilder, ByRef displayText As String)

        vPageHTML.Append("<span class=""ezfp-breadcrumb-menu-itm ezfp-breadcrumb-menu-txt"" title=""Home (Shift+H)"" data-idx=""-1"">")
        vPageHTML.Append(addHeaderHomeIcon())

        vPageHTML.Append(displayText)

        vPageHTML.Append("</span>")
        vPageHTML.Append("<span class=""ezfpheadertitledivider"">&gt;</span>")
    End Sub

    ''' <summary>
    ''' Caps text at 20 characters. For example, a 25-character name becomes its first 17 characters
    ''' plus "...", which is exactly 20. Nothing in the input throws on Length; the Catch swallows
    ''' that and Nothing is returned.
    ''' </summary>
    Private Function formatHeaderDisplayText(inText As String) As String
        Dim retText As String = inText
        Dim maxlen As Integer = 20
        Try
            If retText.Length > maxlen Then
                retText = retText.Substring(0, maxlen - 3) & "..."
            End If
        Catch ex As Exception

        End Try
        Return retText
    End Function


    ''' <summary>
    ''' A selected tag menu gets the selected classes instead of ezfp-hover, so it shows as active
    ''' rather than hoverable.
    ''' </summary>
    Private Sub doAddTagMenuToHeader(ByRef vPageHTML As System.Text.StringBuilder, selected As Boolean)
        vPageHTML.Append("<td id='tagmenu' class='ezfp-header-cell-space " & If(selected, "ezfp-header-selected ezfpmenubar-selected ", "ezfp-hover ") & "ezfpmenuheader'>")
        vPageHTML.Append("Tags<span class='smalldownarrow'>&#9660;</span>")
        vPageHTML.Append("</td>")
    End Sub

    Private Sub doAddSearchMenuToHeader(ByRef vPageHTML As System.Text.StringBuilder)
        vPageHTML.Append("<td id='searchmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")
        vPageHTML.Append("Searches<span class='smalldownarrow'>&#9660;</span>")
        vPageHTML.Append("</td>")
    End Sub


    ''' <summary>
    ''' Whitespace-only onclick text yields an empty string, so no icon is emitted. Double quotes
    ''' become single quotes so the double-quoted attribute is not cut short: doX("a") is written as
    ''' doX('a'). The title is inserted as given.
    ''' </summary>
    Private Function addClearFilterIconToHeader(ByRef onclick As String, typ As Integer, Optional ByVal title As String = "Clear search") As String

        If onclick.Trim.Length = 0 Then Return ""

        Dim addTextLink As New System.Text.StringBuilder

        addTextLink.Append("<div title=""" & title & """ id=""clearfiltersicon"" onclick=""" & onclick.Replace("""", "'") & """ ")
        addTextLink.Append(" class=""ezfp-header-icon glyphicon glyphicon-remove-sign""> ")
        addTextLink.Append("</div>")

        Return addTextLink.ToString

    End Function

    ''' <summary>
    ''' Same guard and quote replacement as addClearFilterIconToHeader, with the floppy-disk glyph
    ''' and a fixed title.
    ''' </summary>
    Private Function addSaveSearchIconToHeader(ByRef onclick As String, typ As Integer) As String

        If onclick.Trim.Length = 0 Then Return ""

        Dim addTextLink As New System.Text.StringBuilder

        addTextLink.Append("<div title=""Save search"" id=""savesearchicon"" onclick=""" & onclick.Replace("""", "'") & """ ")
        addTextLink.Append(" class=""ezfp-header-icon glyphicon glyphicon-floppy-disk""> ")
        addTextLink.Append("</div>")

        Return addTextLink.ToString

    End Function

    ''' <summary>
    ''' Same pattern again, drawn from the header sprite at offset -16px -32px.
    ''' </summary>
    Private Function addFavIconToHeader(ByRef onclick As String, typ As Integer) As String

        If onclick.Trim.Length = 0 Then Return ""

        Dim addTextLink As New System.Text.StringBuilder

        addTextLink.Append("<div title=""Add folder to favorites"" onclick=""" & onclick.Replace("""", "'") & """ ")
        addTextLink.Append(" class=""ezfp-header-icon"" style=""background: url('../graphics/ezfp-headercontrols.png') no-repeat -16px -32px;""> ")
        addTextLink.Append("</div>")

        Return addTextLink.ToString

    End Function

    ''' <summary>
    ''' Returns a fixed cell by assigning to the function name; the menu contents are not built
    ''' here.
    ''' </summary>
    Private Function addSlideshowMenuToHeader() As String
        addSlideshowMenuToHeader = "<td id='slideshowmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>Slideshows<span class='smalldownarrow'>&#9660;</span></td>"
    End Function

#Region "Quick Access and Favorite Links"
    ''' <summary>
    ''' While quick access folders are on screen, the cell is rendered selected with no click
    ''' handler. Otherwise a click calls doShowFavorites(2, 1).
    ''' </summary>
    Public Function addQuickAccessFolderLink() As String

        Dim vPageHTML As New System.Text.StringBuilder

        If bViewingImageQuickAccessFolders Then
            vPageHTML.Append("<td class='ezfp-recent ezfp-header-cell-space ezfp-header-selected ezfpmenubar-selected'>")
        Else
            vPageHTML.Append("<td class='ezfp-recent ezfp-header-cell-space ezfp-hover' " & addEZFPHdrStyle("", "") & " onclick='window.external.doShowFavorites(2, 1);'>")
        End If

        vPageHTML.Append(EZFP_QUICKACCESS_FOLDERS_STRING)

        vPageHTML.Append("</td>")


        addQuickAccessFolderLink = vPageHTML.ToString

    End Function

    ''' <summary>
    ''' The selected state passes straight through, so the Favorites menu shows as active on the
    ''' pages that pass True.
    ''' </summary>
    Private Function addFavoriteLink(selected As Boolean) As String
                Return addHeaderNavFavoriteLink("", "Favorites<span class='smalldownarrow'>&#9660;</span>", "", selected, False, "favoritemenu", "ezfpmenuheader", True, False)
    End Function
#End Region

    ''' <summary>
    ''' Adds an icon cell that opens the built-in web browser view. Its sprite swaps between 0
    ''' -176px and -16px -176px.
    ''' </summary>
    Private Sub doAddRenreTecBrowserIcon(ByRef vPageHTML As System.Text.StringBuilder)
        vPageHTML.Append("<td class='ezfp-header-cell-space-icon'>")
        vPageHTML.Append("<div title=""RenreTec Browser - search the internet for media to add to your collection"" id=""ezfpbrowseweb"" " &
                         addEZFPHdrStyle("$(this).css('background-position','-16px -176px');",
                                          "$(this).css('background-position','0 -176px');") & " onclick=""window.external.doViewEazyFlixPixBrowser();"" ")
        vPageHTML.Append(" style=""width:16px; height:16px; background: url('../graphics/ezfp-controls.png') no-repeat 0 -176px;""> ")
        vPageHTML.Append("</div>")
        vPageHTML.Append("</td>")
    End Sub

    ''' <summary>
    ''' Wraps doCreateAddMenu output in the addmenu cell.
    ''' </summary>
    Public Function addPictureAddMenu(Optional ByVal refreshhtml As String = "") As String

        Dim vPageHTML As New System.Text.StringBuilder

        vPageHTML.Append("<td id='addmenu' class='ezfp-header-cell-space ezfp-hover ezfpmenuheader'>")

        vPageHTML.Append(doCreateAddMenu())

        vPageHTML.Append("</td>")


        addPictureAddMenu = vPageHTML.ToString

    End Function

    ' -1 while no splitter is being resized.
    Private SplitterResize As Integer = -1
    ' Row of the video under the pointer; -1 when none.
    Private lastMovieItemHoverIndex As Integer = -1

    ''' <summary>
    ''' Flags, positions and worker arrays are set before InitializeComponent, so they already hold
    ''' their starting values while designer code runs. The paint styles are applied only after the
    ''' controls exist.
    ''' </summary>
    Public Sub New()
        lastMovieItemHoverIndex = -1
        bNoSearchPrompt = False
        bCancelPictureThumbnails = False
        bCancelFolderImageCounts = False
        bCancelCategoryImageCounts = False
        bCancelFolderVideoCounts = False
        bCancelImageTagCounts = False
        bCancelVideoTagCounts = False
        bCancelVideoThumbnails = False
        g_CurrentImageFolderPosition = -1
        g_CurrentVideoFolderPosition = -1
        currentImageTagPosition = -1
        currentVideoTagPosition = -1
        g_SelectedVideoIndex = -1
        bCancelMetaDataImport = False
        bThumbnailViewerVisible = False
        bAllPicsLoaded = False
        m_doingpaneltransition = False
        SplitterResize = -1
        currentFolderName = ""
        currentFolderIdx = -1
        selectedPictureID = 0
        g_videoThumbPreviewData = New videoThumbPreviewData
        LQThumbnailWorkers = 2
        HQThumbnailWorkers = 1
        ' A VB array bound is its upper index, so a bound of 2 makes three worker slots and a
        ' bound of 1 makes two. Every slot starts as Nothing.
        pictureThumbnailWorkers = New BackgroundWorker(LQThumbnailWorkers) {}
        pictureHQThumbnailWorkers = New BackgroundWorker(HQThumbnailWorkers) {}
        ifolderCountWorkers = 1
        folderImageCountWorkers = New BackgroundWorker(ifolderCountWorkers) {}
        vfolderCountWorkers = 1
        folderVideoCountWorkers = New BackgroundWorker(vfolderCountWorkers) {}
        videoThumbnailWorkersCnt = 1
        videoThumbnailWorkers = New BackgroundWorker(videoThumbnailWorkersCnt) {}
        _ezfpBackgroundContentCheck = New ezfpBackgroundContentCheck

        InitializeComponent()

        ' These styles together make the form paint to an off-screen buffer and repaint completely
        ' on resize, which reduces flicker.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        ' Double buffering is extended to each panel, browser, splitter and border panel, as well
        ' as the form.
        SetDoubleBuffered(MoviePanel)
        SetDoubleBuffered(PicturePanel)
        SetDoubleBuffered(Me)
        SetDoubleBuffered(WebBrowser1)
        SetDoubleBuffered(WebBrowser2)
        SetDoubleBuffered(WebBrowser3)
        SetDoubleBuffered(SplitContainer1)
        SetDoubleBuffered(SplitContainer3)
        SetDoubleBuffered(SplitContainer3.Panel1)
        SetDoubleBuffered(SplitContainer3.Panel2)
        SetDoubleBuffered(pnlTopBorder)
        SetDoubleBuffered(pnlLeftBorder)
        SetDoubleBuffered(pnlRightBorder)
        SetDoubleBuffered(pnlBottomBorder)

        ' UpdateStyles makes the SetStyle changes take effect.
        Me.DoubleBuffered = True
        Me.UpdateStyles()
    End Sub

    Public Function addTopToHeader() As String
        Return "<a " & addHdrStyle("", "", "", "") & " href='#top' title='Top'>Top</a>"
    End Function

    ''' <summary>
    ''' Unescapes first and then HTML-decodes, so "%26amp%3B" becomes "&amp;amp;" and then "&amp;".
    ''' The multi-folder and root markers are removed after decoding, so escaped markers are removed
    ''' too, wherever they occur. The result then goes through addSlash.
    ''' </summary>
    Public Function stripFolderOfSystemTags(infolder As String) As String
        infolder = System.Net.WebUtility.HtmlDecode(Uri.UnescapeDataString(infolder))
        infolder = infolder.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
        infolder = addSlash(infolder)
        Return infolder
    End Function

End Class
