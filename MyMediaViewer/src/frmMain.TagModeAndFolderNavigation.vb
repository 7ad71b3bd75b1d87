' Event handlers and helpers on the main form for the video and picture tag panels, the folder
' panels and the embedded browser pages. Switching a tag panel into search mode resets tag mode,
' then replays the remembered tag keys into the tag-tree browser by script and rebuilds the
' checked-tag collection. The browsers' context menus are swapped according to media type, current
' page, blank-page state and input-field focus, and page text selection is switched on or off
' through script. Folder navigation records the clicked folder, drops its cached count and updates
' the back page and filter state. It then either opens one folder or shows the multi-folder
' library view, all through form-level navigation state.
Imports System.ComponentModel
Imports System.IO
Imports ExpTreeLib
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Holds the browser that contains the page input field named by the latest
    ''' doToggleInputFieldFocus call; that method assigns it on every path except an unrecognised
    ''' media type.
    ''' </summary>
    Private EZFPInputFieldBrowser As WebBrowser

    Friend WithEvents PopupMenuTags As MyMediaViewer.CustomizableContextMenuStrip

    ''' <summary>
    ''' The menu item's Tag selects the action. With 1, the folder-tree page script is asked which
    ''' node menu command was chosen, and the command is dispatched by media type. With 2, tag
    ''' configuration opens. Any other Tag value does nothing.
    ''' </summary>
    Private Sub NodeSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NodeSettingsToolStripMenuItem.Click
        Select Case NodeSettingsToolStripMenuItem.Tag
            Case 1
                Dim iCmd As Integer
                Select Case mediaType
                    Case mediaTypes.movies
                        ' The script result is converted implicitly to Integer. Command codes that
                        ' no Case lists below fall through without any action.
                        iCmd = wbFolderVids.Document.InvokeScript("eval", {addExecScriptErrorHandling("getNodeContextMenu();")})
                        ' The video and picture command sets differ. Code 2 (playlists) exists
                        ' only for videos and code 4 (slideshows) only for pictures. Settings page
                        ' 0 vs 2, search settings 2 vs 3 and recent-search list 0 vs 1 select the
                        ' media-specific variant.
                        Select Case iCmd
                            Case 1 ' Access Folder Settings
                                displaySettings(0, Me)
                            Case 2 ' Customize playlists
                                customizeVideoPlaylists()
                            Case 3 ' Search Settings
                                doConfigureSearchSettings(2)
                            Case 5  'Clear Recent Searches
                                doClearRecentSearches(0)
                        End Select
                    Case mediaTypes.pictures
                        iCmd = wbFolderPics.Document.InvokeScript("eval", {addExecScriptErrorHandling("getNodeContextMenu();")})
                        Select Case iCmd
                            Case 1
                                displaySettings(2, Me)
                            Case 3 ' Search Settings
                                doConfigureSearchSettings(3)
                            Case 4 ' Configure slideshows
                                doConfigureSlideshows()
                            Case 5  'Clear Recent Searches
                                doClearRecentSearches(1)
                        End Select
                End Select
            Case 2
                doGlobalConfigureTags()
        End Select
    End Sub
    ''' <summary>
    ''' The bLoadInitComplete guard keeps radio-button changes during form setup from resetting tag
    ''' mode. CheckedChanged fires on both check and uncheck, so the selection is restored only when
    ''' search becomes checked and remembered keys exist.
    ''' </summary>
    Private Sub rbVidTagsSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVidTagsSearch.CheckedChanged
        If bLoadInitComplete Then
            doResetTagMode(False)
            If rbVidTagsSearch.Checked = True AndAlso vidcheckedtagkeys.Count > 0 Then
                Dim mydict As KeyValuePair(Of String, String)
                For Each mydict In vidcheckedtagkeys
                    ' Re-selects each remembered node in the tag-tree page by its key, so the page
                    ' and vidcheckedtags agree again after the reset.
                    execJSScript(wbTagsVids, "doSelectNodeByKey(""" & mydict.Key & """);")
                    If vidcheckedtags.Contains(mydict.Value) = False Then
                        ' The tag value is used as its own Collection key, and Add would throw on
                        ' a duplicate key. The Contains test prevents that. For example, two keys
                        ' that both map to "Beach" leave a single "Beach" entry.
                        vidcheckedtags.Add(mydict.Value, mydict.Value)
                    End If
                Next
                doUpdateFolderTagSelectedDisplay(vidcheckedtags.Count, 2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Assign mode only resets tag mode and does not restore the earlier search selection.
    ''' </summary>
    Private Sub rbVidTagsAssign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVidTagsAssign.CheckedChanged
        If bLoadInitComplete Then
            doResetTagMode(False)
        End If
    End Sub
    ''' <summary>
    ''' Picture counterpart of rbVidTagsSearch_CheckedChanged: it uses piccheckedtagkeys, wbTagsPics
    ''' and piccheckedtags with the same guard, duplicate check and display update.
    ''' </summary>
    Private Sub rbPicTagsSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPicTagsSearch.CheckedChanged
        If bLoadInitComplete Then
            doResetTagMode(False)
            If rbPicTagsSearch.Checked = True AndAlso piccheckedtagkeys.Count > 0 Then
                Dim mydict As KeyValuePair(Of String, String)
                For Each mydict In piccheckedtagkeys
                    execJSScript(wbTagsPics, "doSelectNodeByKey(""" & mydict.Key & """);")
                    If piccheckedtags.Contains(mydict.Value) = False Then
                        piccheckedtags.Add(mydict.Value, mydict.Value)
                    End If
                Next
                doUpdateFolderTagSelectedDisplay(piccheckedtags.Count, 2)
            End If
        End If
    End Sub
    Private Sub rbPicTagsAssign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPicTagsAssign.CheckedChanged
        If bLoadInitComplete Then
            doResetTagMode(False)
        End If
    End Sub
    ''' <summary>
    ''' Copies the settings form's mouseover-thumbnail option into both tag-panel thumbnail check
    ''' buttons. Refresh then repaints each button immediately, so the owner-drawn checked look
    ''' matches the new state.
    ''' </summary>
    Public Sub refreshHoverImageCheckButtons()
        chkShowImageTagPanelHoverThumbnails.Checked = frmSettings.chkShowMouseoverFolderThumbnail.Checked
        chkShowImageTagPanelHoverThumbnails.Refresh()
        chkShowVideoTagPanelHoverThumbnails.Checked = frmSettings.chkShowMouseoverFolderThumbnail.Checked
        chkShowVideoTagPanelHoverThumbnails.Refresh()
    End Sub
    ''' <summary>
    ''' Owner-draw routine for the tag-mode toggle buttons. sender is late-bound, so it works for
    ''' any control exposing Width, Height, Checked and Name, radio button or check box alike. The
    ''' checked state changes the background, the icon colour and the side borders.
    ''' </summary>
    Private Sub doTagMode_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myrect As New Rectangle(0, 0, sender.Width, sender.Height)
        ' Program colours are stored as hex digits without "#", so the prefix is added before
        ' translating.
        Dim iconcolor As Color = ColorTranslator.FromHtml("#" & IIf(sender.Checked, g_programColors.cPageHdrSelected, g_programColors.cPageHdrForecolor))
        Dim iconsize As Integer = getDPIElementValue(28)
        Dim myicon As Bitmap
        ' IIf evaluates both branches, so both background colours are computed every time. Checked
        ' buttons get a highlight derived from the header back colour with 40, unchecked ones the
        ' plain header back colour.
        Using mybrush As New SolidBrush(IIf(sender.Checked, calcHighlightBorder(g_programColors.cPageHdrBackcolor, , 40), ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)))
            e.Graphics.FillRectangle(mybrush, myrect)
        End Using
        ' The icon is chosen by control name, and any name not listed gets the add-new icon.
        Select Case sender.name
            Case "rbPicTagsSearch", "rbVidTagsSearch"
                myicon = My.Resources.ezfp_command_search
            Case "rbVidFoldersCombinedView"
                myicon = My.Resources.ezfp_command_combinefolders
            Case "chkShowImageTagPanelHoverThumbnails", "chkShowVideoTagPanelHoverThumbnails"
                myicon = My.Resources.ezfp_command_thumbnail
            Case Else
                myicon = My.Resources.ezfp_command_addnew
        End Select
        ' The #707070 pixels of the icon are recoloured to the state colour, and the icon is
        ' centred. Example: with a width of 40 and iconsize 28, x = CInt(12/2) = 6. With a width
        ' of 41, CInt(6.5) rounds to even and gives 6.
        e.Graphics.DrawImage(doRecolorImage(myicon, ColorTranslator.FromHtml("#707070"), iconcolor), CInt((myrect.Width - iconsize) / 2), CInt((myrect.Height - iconsize) / 2), iconsize, iconsize)
        If sender.Checked Then
            Dim mycolor As Color = calcHighlightBorder(g_programColors.cPageHdrBackcolor, , 80)
            ' The border widths are left 1, top 0, right 1, bottom 0, so a checked button gets
            ' only vertical side lines, in a stronger highlight (80) than its fill.
            ControlPaint.DrawBorder(e.Graphics, myrect, mycolor, 1, ButtonBorderStyle.Solid, mycolor, 0, ButtonBorderStyle.Solid, _
                                    mycolor, 1, ButtonBorderStyle.Solid, mycolor, 0, ButtonBorderStyle.Solid)
        End If
    End Sub
    ''' <summary>
    ''' Both tag-panel header buttons open the same global tag configuration, while the folder-panel
    ''' buttons open media-specific settings pages.
    ''' </summary>
    Private Sub pbPicTagsHeaderOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPicTagsHeaderOptions.Click
        doGlobalConfigureTags()
    End Sub
    ''' <summary>
    ''' Settings page 2 is the picture folder page, as with node menu command 1 for pictures; page 0
    ''' below is its video counterpart.
    ''' </summary>
    Private Sub pbPicFoldersHeaderOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPicFoldersHeaderOptions.Click
        displaySettings(2, Me)
    End Sub
    Private Sub pbVidFoldersHeaderOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbVidFoldersHeaderOptions.Click
        displaySettings(0, Me)
    End Sub
    Private Sub pbVidTagsHeaderOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbVidTagsHeaderOptions.Click
        doGlobalConfigureTags()
    End Sub
    ''' <summary>
    ''' Stops the background image-count process first, so the count cache is not refilled while
    ''' entries are removed. The cache is then rebuilt by doSetImageFolderCache. An empty fpath
    ''' skips the per-path removal. Any exception is swallowed, which can leave the counting stopped
    ''' with only some entries removed.
    ''' </summary>
    Public Sub doClearFolderCountProcess(Optional ByVal fpath As String = "")
        doStopFolderImageCountBackgroundProcess()
        Try
            Dim myfilter As String = ""
            If fpath.Length > 0 Then
                myfilter = fpath
                ' A trailing backslash and any quote characters are removed before the cache
                ' lookup. For example "C:\Pics\" is passed as "C:\Pics".
                If myfilter.EndsWith("\") Then
                    myfilter = myfilter.Substring(0, myfilter.Length - 1)
                End If
                myfilter = Replace(myfilter, "'", "")
                myfilter = Replace(myfilter, Chr(34), "")
                removeImageFolderFromCache(myfilter)
            End If
            ' The current image category's count is keyed as EZFP_CATEGORY followed by the
            ' stripped category name. Dropping that entry makes the category total be counted
            ' again.
            If currentinavData.category.Length > 0 Then
                myfilter = stripCharacters(currentinavData.category)
                myfilter = EZFP_CATEGORY & myfilter
                If g_imgFolderCount.ContainsKey(myfilter) Then
                    g_imgFolderCount.Remove(myfilter)
                End If
            End If
            doSetImageFolderCache()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Toggle 0 detaches and 1 attaches the default menu of the current media type's main browser;
    ''' other values leave the menu unchanged.
    ''' </summary>
    Public Sub doToggleEZFPMainWindowContextMenu(ByVal toggle As Integer)
        Select Case mediaType
            Case mediaTypes.movies
                Select Case toggle
                    Case 0 'remove contextmenu
                        WebBrowser1.ContextMenuStrip = Nothing
                    Case 1
                        WebBrowser1.ContextMenuStrip = PopupMenu1
                End Select
            Case mediaTypes.pictures
                Select Case toggle
                    Case 0 'remove contextmenu
                        WebBrowser2.ContextMenuStrip = Nothing
                    Case 1
                        WebBrowser2.ContextMenuStrip = PopupMenuPictures
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Toggle 1 gives the page browser the input-options menu and enables text selection for
    ''' editing. Toggle 0 restores the page's own menu, turns off the built-in browser menu and
    ''' disables selection. A blank page always gets no menu.
    ''' </summary>
    Public Sub doToggleInputFieldFocus(ByVal toggle As Integer, ByVal id As String, Optional ByVal isVideoClips As Boolean = False)
        EZFPInputFieldID = id
        Select Case mediaType
            Case mediaTypes.movies
                Select Case toggle
                    Case 0
                        ' Clip lists and playlists live in WebBrowser3. With toggle 0,
                        ' isVideoClips can also route here, but with toggle 1 only the two flags
                        ' decide.
                        If bShowingVideoClips Or bShowingPlaylist Or isVideoClips Then
                            EZFPInputFieldBrowser = WebBrowser3
                            WebBrowser3.ContextMenuStrip = If(isVideoBlankPage, Nothing, PopupMenuBookmarks)
                            WebBrowser3.IsWebBrowserContextMenuEnabled = False
                            execJSScript(WebBrowser3, "$('body').disableSelection();")
                        Else
                            EZFPInputFieldBrowser = WebBrowser1
                            If isVideoBlankPage Then
                                WebBrowser1.ContextMenuStrip = Nothing
                            Else
                                ' Page 0 or 1 gets the categories/folders menu, 2 the video menu
                                ' and 3 the tag menu; any other page keeps its current menu.
                                Select Case iVideoPage
                                    Case 0, 1
                                        WebBrowser1.ContextMenuStrip = PopupMenuCategoriesFolders
                                    Case 2
                                        WebBrowser1.ContextMenuStrip = PopupMenu1
                                    Case 3
                                        WebBrowser1.ContextMenuStrip = PopupMenuTags
                                End Select
                            End If
                            WebBrowser1.IsWebBrowserContextMenuEnabled = False
                            execJSScript(WebBrowser1, "$('body').disableSelection();")
                        End If
                    Case 1
                        If bShowingVideoClips Or bShowingPlaylist Then
                            EZFPInputFieldBrowser = WebBrowser3
                            WebBrowser3.ContextMenuStrip = If(isVideoBlankPage, Nothing, menuInputOptions)
                            execJSScript(WebBrowser3, "$('body').enableSelection();")
                        Else
                            EZFPInputFieldBrowser = WebBrowser1
                            WebBrowser1.ContextMenuStrip = If(isVideoBlankPage, Nothing, menuInputOptions)
                            execJSScript(WebBrowser1, "$('body').enableSelection();")
                        End If
                End Select
            Case mediaTypes.pictures
                ' Pictures always use WebBrowser2, whatever the toggle.
                EZFPInputFieldBrowser = WebBrowser2
                Select Case toggle
                    Case 0
                        If isImageBlankPage Then
                            WebBrowser2.ContextMenuStrip = Nothing
                        Else
                            ' Same page-to-menu mapping as for videos, using the image page
                            ' constants, with 3 for the tag page.
                            Select Case iImagePage
                                Case IMAGE_PAGE_CATEGORIES, IMAGE_PAGE_FOLDERS
                                    WebBrowser2.ContextMenuStrip = PopupMenuCategoriesFolders
                                Case IMAGE_PAGE_IMAGES
                                    WebBrowser2.ContextMenuStrip = PopupMenuPictures
                                Case 3
                                    WebBrowser2.ContextMenuStrip = PopupMenuTags
                            End Select
                        End If
                        WebBrowser2.IsWebBrowserContextMenuEnabled = False
                        execJSScript(WebBrowser2, "$('body').disableSelection();")
                    Case 1
                        WebBrowser2.ContextMenuStrip = If(isImageBlankPage, Nothing, menuInputOptions)
                        execJSScript(WebBrowser2, "$('body').enableSelection();")
                End Select
        End Select
    End Sub
    Public Sub doGenerateEZFPHelpIcon(ByRef vPageHTML As StringBuilder, ByVal cmd As Integer)
    End Sub
    Public Sub doShowEZFPHelpWrapper(ByVal helpid As Integer)
        doShowEZFPHelp(Me, helpid)
    End Sub
    ''' <summary>
    ''' Opens the info form in mode 2 with the given owner and help id (0 when omitted) and brings
    ''' it to the front.
    ''' </summary>
    Public Sub doShowEZFPHelp(ByRef myformowner As System.Windows.Forms.Form, Optional ByVal helpid As Integer = 0)
        'Show help for current page
        frmUpdateInfo.doInitMe(2, myformowner, helpid)
        frmUpdateInfo.BringToFront()
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        frmUpdateInfo.doInitMe(2, Me)
    End Sub

    ''' <summary>
    ''' DoWork runs on a worker thread, so doCheckSystemEventDate runs off the UI thread.
    ''' </summary>
    Private Sub bgwSystemEventDate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSystemEventDate.DoWork
        doCheckSystemEventDate()
    End Sub
    ''' <summary>
    ''' rpos indexes l_videoFolderInfo.totalFolders. A non-empty selectedfolderid records rpos as
    ''' selected and drops that folder's cached count so it is counted again. In favourites, the
    ''' real category is derived from the folder path. Back-page and filter state are updated before
    ''' the selection list is cleared. multifolder 0 opens the single folder, 1 shows the library
    ''' folder view.
    ''' </summary>
    Public Sub doNavigateVideoFolder(ByVal rpos As Integer, ByVal multifolder As Integer, ByVal selectedfolderid As String, ByVal isrootfolder As Integer, ByVal page As Integer)
        If selectedfolderid.Length > 0 Then
            'add id to selected folder ids collection
            If selectedvideofolderIDs.Contains(rpos) = False Then
                ' rpos serves as both item and key, and the Contains test keeps Add from throwing
                ' on a repeat click.
                selectedvideofolderIDs.Add(rpos, rpos)
            End If
            If g_vidFolderCount.ContainsKey(selectedfolderid) Then
                g_vidFolderCount.Remove(selectedfolderid)
            End If
        End If
        Dim acatFromPath As String
        If currentvnavData.category.Equals(EZFP_FAVORITE_FOLDERS) Then
            acatFromPath = doGetCategoryFromMediaPath(l_videoFolderInfo.totalFolders.Item(rpos), 0)
            If acatFromPath.Length > 0 Then
                currentvnavData.category = acatFromPath
            End If
        End If
        doUpdateNavigationVideoBackPage(page)
        doUpdateNavigationVideoFolderFilterObject()
        g_selectedVideoFolders.Clear()
        Select Case multifolder
            Case 0
                With currentvnavData
                    ' The root-folder marker is stripped so that fpath is a plain path.
                    .fpath = l_videoFolderInfo.totalFolders.Item(rpos).Replace(EZFP_ROOT_FOLDER, "")
                    .ivideopage = 2
                    If .fpath.Length = 0 Then
                        .displayname = .category
                    Else
                        Dim atitle As String = .fpath
                        If .favoritefolders = True Then
                            ' favoritefolders is read here before it is cleared further down, so
                            ' the root folders are resolved from the path only for a favourites
                            ' listing.
                            doGetRootVideoFoldersFromPath(.fpath)
                        End If
                        ' The display name is derived from the root-folder list. If it comes back
                        ' as only backslashes or blanks, the raw path is used instead, and then
                        ' only its last folder name is kept.
                        atitle = getDisplayNameFromRootFolders(l_videoFolderInfo.totalRootFolders, .fpath)
                        If atitle.Replace("\", "").Trim.Length = 0 Then
                            atitle = .fpath
                        End If
                        atitle = getFolderFromPath(atitle)
                        .displayname = atitle
                    End If
                    If .displayname.StartsWith("\") Then
                        .displayname = .displayname.Substring(1)
                    End If
                    ' Long names are cut to EZFP_TITLE_MAXLENGTH characters plus "...". For
                    ' example, with a limit of 30, a 35-character name becomes 33 characters.
                    If .displayname.Length > EZFP_TITLE_MAXLENGTH Then
                        .displayname = .displayname.Substring(0, EZFP_TITLE_MAXLENGTH) & "..."
                    End If
                    .page = currentvnavData.page
                    .isrootfolder = IIf(isrootfolder = 1, True, False)
                    ' The mode flags are cleared so the opened folder is treated as an ordinary
                    ' single folder in the current category.
                    .favoritefolders = False
                    .ismultifolder = False
                    .use = True
                    doNavigateVideoFolderByCategoryPath(currentvnavData.category, currentvnavData.fpath, False)
                End With
            Case 1
                doShowVideoLibraryFolders("", l_videoFolderInfo.totalFolders.Item(rpos), 1, True, selectedfolderid)
        End Select
    End Sub
    ''' <summary>
    ''' Image counterpart of doNavigateVideoFolder, using l_pictureFolderInfo,
    ''' selectedimagefolderIDs and g_imgFolderCount. The category is also derived for quick-access
    ''' listings, and the folder opens through a SHOWIMGS navigation of WebBrowser2.
    ''' </summary>
    Public Sub doNavigateImageFolder(ByVal rpos As Integer, ByVal multifolder As Integer, ByVal selectedfolderid As String, ByVal isrootfolder As Integer, ByVal page As Integer)
        If selectedfolderid.Length > 0 Then
            'add id to selected folder ids collection
            If selectedimagefolderIDs.Contains(rpos) = False Then
                selectedimagefolderIDs.Add(rpos, rpos)
            End If
            If g_imgFolderCount.ContainsKey(selectedfolderid) Then
                g_imgFolderCount.Remove(selectedfolderid)
            End If
        End If
        Dim acatFromPath As String
        If currentinavData.category.Equals(EZFP_FAVORITE_FOLDERS) Or currentinavData.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
            acatFromPath = doGetCategoryFromMediaPath(l_pictureFolderInfo.totalFolders.Item(rpos), 1)
            If acatFromPath.Length > 0 Then
                currentinavData.category = acatFromPath
            End If
        End If
        doUpdateNavigationBackPage(page)
        doUpdateNavigationFolderFilterObject()
        g_selectedImageFolders.Clear()
        ' A single-folder request becomes the multi-folder view when the folder has image archives
        ' at its top level and also has subdirectories.
        If multifolder = 0 Then
            If checkForImageArchivesWrapper(l_pictureFolderInfo.totalFolders.Item(rpos).Replace(EZFP_ROOT_FOLDER, ""), SearchOption.TopDirectoryOnly) AndAlso Directory.GetDirectories(l_pictureFolderInfo.totalFolders.Item(rpos).Replace(EZFP_ROOT_FOLDER, "")).Count > 0 Then
                multifolder = 1
            End If
        End If
        Select Case multifolder
            Case 0
                With currentinavData
                    .fpath = l_pictureFolderInfo.totalFolders.Item(rpos).Replace(EZFP_ROOT_FOLDER, "")
                    .ipicturepage = 2
                    If .fpath.Length = 0 Then
                        .displayname = .category
                    Else
                        Dim atitle As String = .fpath
                        If .favoritefolders Or .quickaccess Then
                            doGetRootImageFoldersFromPath(.fpath)
                        End If
                        atitle = getDisplayNameFromRootFolders(l_pictureFolderInfo.totalRootFolders, .fpath)
                        If atitle.Replace("\", "").Trim.Length = 0 Then
                            atitle = .fpath
                        End If
                        atitle = getFolderFromPath(atitle)
                        .displayname = atitle
                    End If
                    ' Unlike the video path, a leading backslash is not trimmed here before the
                    ' length limit is applied.
                    If .displayname.Length > EZFP_TITLE_MAXLENGTH Then
                        .displayname = .displayname.Substring(0, EZFP_TITLE_MAXLENGTH) & "..."
                    End If
                    .page = currentinavData.page
                    .isrootfolder = IIf(isrootfolder = 1, True, False)
                    .favoritefolders = False
                    .quickaccess = False
                    .ismultifolder = False
                    .use = True
                    ' The back URL is set to the current category before navigating, so that going
                    ' back returns to the category listing.
                    navData.backurl = gCategory
                    webnav(WebBrowser2, setPNavData("SHOWIMGS", .fpath, 1, navData.backurl))
                End With
            Case 1
                doShowImageLibraryFolders("", l_pictureFolderInfo.totalFolders.Item(rpos), 1, True, selectedfolderid)
        End Select
    End Sub
End Class
