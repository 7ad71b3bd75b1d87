' Builds HTML fragments for the main form's embedded web views. It covers the breadcrumb trail for
' the current video or image navigation stack, a video category list, a fixed "all videos" menu,
' and the video search menu. The search menu lists saved searches read from the database and
' recent searches held in memory. Each builder appends to a StringBuilder passed in by the caller,
' and clickable items carry data-idx attributes or window.external calls. The search menu stores
' the matching name lists in ezfpUserMediaCollection under keys 1 and 4, and data-idx values equal
' positions in those lists; clearing recent searches empties a history and then rebuilds the web
' search menu.
#Region "Imports"

Imports vb = Microsoft.VisualBasic
Imports System
Imports System.IO.Stream
Imports System.Text
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Runtime.InteropServices
Imports System.Globalization.CultureInfo
Imports System.Security.Permissions
Imports MadMilkman.Ini
Imports SharpCompress
Imports System.Data.SqlServerCe
Imports AxWMPLib
Imports WMPLib
Imports System.Net
Imports System.Net.WebRequestMethods
Imports Microsoft.Win32
Imports ExpTreeLib
Imports System.Xml.XPath
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports System.Management
Imports Ionic.Zip
Imports MediaInfoDotNet
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.Windows.Interop

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Declarations"

#End Region

#Region "Methods Video Searches"

    ''' <summary>
    ''' Emits nothing when the user is viewing favourite folders or the chosen stack is empty. Any
    ''' exception is swallowed, so HTML appended before a failure stays in vPageHTML.
    ''' </summary>
    Public Sub buildNavigationBreadCrumbs(ByRef vPageHTML As StringBuilder, ByVal mtype As Integer)
        Try
            Dim vnavigationObj As Object
            Dim vIsOK As Boolean = True
            Dim vMenuText As String
            Dim vPath As String
            Dim idx As Object
            ' An mtype of 0 selects the video stack; any other value selects the image stack.
            If mtype = 0 Then
                vnavigationObj = vidnavigationObj
                If bViewingVideoFavoriteFolders = True Or vnavigationObj.Count = 0 Then vIsOK = False
            Else
                vnavigationObj = imgnavigationObj
                If bViewingImageFavoriteFolders = True Or vnavigationObj.Count = 0 Then vIsOK = False
            End If
            If vIsOK = True Then
                vMenuText = "" : vPath = ""
                'The next bit is intentionally not very verbose to prevent overhead of jQuery dom propagation, hence not taking the extra time to format
                vPageHTML.Append("<span style=""margin-right:4px;"">")
                ' The home icon uses data-idx -1 so it can never collide with a real stack index.
                vPageHTML.Append("<span title=""Home (Shift+H)"" class=""glyphicon glyphicon-home ezfp-breadcrumb-menu-itm"" style=""vertical-align:middle; margin-bottom:4px; font-size: 12px !important; color: #" & g_programColors.cPageLinkFontColor & " !important;"" data-idx=""-1""></span>")
                vPageHTML.Append(addTitleDivider)
                ' Worked example: with Count = 5, idx runs 0 to 3. Item 0 gives the category text,
                ' item 1 gives the first folder text, item 3 gives the up arrow, and item 2 emits
                ' nothing.
                For idx = 0 To vnavigationObj.Count - 2 'skip off the virtual root and the item after the last item
                    ' Cases are tested in order, so when Count - 2 is 0 or 1 the Case 0 or Case 1
                    ' branch wins and no up arrow is produced. For example, with Count = 3, idx 1
                    ' equals Count - 2 but is rendered as text.
                    Select Case idx
                        Case 0
                            vMenuText = WebUtility.HtmlEncode(formatHeaderDisplayText(vnavigationObj.Item(idx).displayname))
                            vPath = formatHeaderDisplayText(vnavigationObj.Item(idx).displayname)
                            ' The "Category: " prefix goes on the tooltip only, and never for
                            ' favourite or quick-access roots.
                            If ((Not vnavigationObj.item(idx).category.Equals(EZFP_FAVORITE_FOLDERS)) And (Not vnavigationObj.item(idx).category.Equals(EZFP_QUICKACCESS_FOLDERS))) Then
                                vPath = "Category: " & vPath
                            End If
                            ' The text is encoded after the prefix is added, so the whole tooltip
                            ' is safe inside the title attribute.
                            vPath = WebUtility.HtmlEncode(vPath)
                        Case 1
                            vMenuText = WebUtility.HtmlEncode(formatHeaderDisplayText(vnavigationObj.Item(idx).displayname))
                            vPath = (vnavigationObj.Item(idx).fpath)
                            vPath = WebUtility.HtmlEncode(removeSlash(vPath))
                        ' The up arrow leaves vMenuText empty, so the text-span block below is
                        ' skipped for it and its tooltip carries the encoded path.
                        Case vnavigationObj.Count - 2
                            vMenuText = ""
                            vPath = (vnavigationObj.Item(idx).fpath)
                            vPath = WebUtility.HtmlEncode(removeSlash(vPath))
                            vPageHTML.Append("<span title=""" & vPath & """ class=""glyphicon glyphicon-menu-up ezfp-breadcrumb-menu-itm"" style=""vertical-align:middle; margin-bottom:4px; font-size: 12px !important; color: #" & g_programColors.cPageLinkFontColor & " !important;"" data-idx=""" & idx & """></span>")
                        Case Else
                            vMenuText = "" : vPath = ""
                    End Select
                    ' Only entries with visible text get a span. The middle entries (Case Else)
                    ' are left out entirely.
                    If vMenuText.Trim.Length > 0 Then
                        vPageHTML.Append("<span title=""" & vPath & """ class=""ezfp-breadcrumb-menu-itm ezfp-breadcrumb-menu-txt"" data-idx=""" & idx & """>")
                        vPageHTML.Append(vMenuText)
                        vPageHTML.Append("</span>")
                        ' No divider is added after a text item at index Count - 2, because the
                        ' closing divider below covers that position.
                        If idx < vnavigationObj.Count - 2 Then
                            vPageHTML.Append(addTitleDivider)
                        End If
                    End If
                Next
                ' Adds a trailing divider after the whole trail whenever the stack holds more than
                ' one item.
                If vnavigationObj.Count > 1 Then
                    vPageHTML.Append(addTitleDivider)
                End If
                vPageHTML.Append("</span>")
            End If
        Catch ex As Exception
            'nop
        End Try
    End Sub

    ''' <summary>
    ''' The divider is an HTML-encoded forward slash wrapped in a styled span.
    ''' </summary>
    Private Function addTitleDivider() As String
        Return "<span class=""ezfpheadertitledivider"">&#47;</span>"
    End Function

    ''' <summary>
    ''' Always reads the video stack and uses the same Count - 2 bound, so the last stack item is
    ''' never listed. A stack with 0 or 1 items gives an empty list, because the loop body never
    ''' runs.
    ''' </summary>
    Public Sub buildVideoCategoryMenu(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<ol class=""mnucc ezfp-category-menu"">")
        For idx = 0 To vidnavigationObj.Count - 2
            vPageHTML.Append("<li class=""mnutc ezfp-breadcrumb-menu-itm"" " & "data-idx=""" & idx & """" & ">")
            ' Shows the folder path when one is set; otherwise it falls back to the formatted
            ' display name.
            If vidnavigationObj.Item(idx).fpath.Trim.Length = 0 Then
                vPageHTML.Append("<span class=""mnut"">" & WebUtility.HtmlEncode(formatHeaderDisplayText(vidnavigationObj.Item(idx).displayname)) & "</span>")
            Else
                vPageHTML.Append("<span class=""mnut"">" & WebUtility.HtmlEncode(vidnavigationObj.Item(idx).fpath) & "</span>")
            End If
            vPageHTML.Append("</li>")
        Next
        vPageHTML.Append("</ol>")
    End Sub

    ''' <summary>
    ''' The menu is assembled in a local builder and appended in one call. The recently-watched
    ''' tooltip inserts the settings text box's content unchanged.
    ''' </summary>
    Public Sub buildAllVideoMenu(ByRef vPageHTML As StringBuilder)
        Dim vAllVidMenu As New StringBuilder
        vAllVidMenu.Append("<div style='display:inline-block; *display:inline; *zoom:1; vertical-align:top;'>")
        vAllVidMenu.Append("<ul class='mnucc'>")
        vAllVidMenu.Append("<li title='Show all videos (Shift+A)' class='mnutc' " & " " & "onclick=""window.external.doMovieNavigate(6);"" " & ">")
        vAllVidMenu.Append("<span class='mnut'>All videos</span>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("<li title='Show recently watched in last " & frmSettings.txtRecentlyWatchedDays.Text & " days (Shift+R)' class='mnutc' " & " " & "onclick=""window.external.doVideoSearchOption(3);"" " & ">")
        vAllVidMenu.Append("<span class='mnut'>Recently watched</span>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("<li title='Show most viewed (Shift+M)' class='mnutc' " & " " & "onclick=""window.external.doVideoSearchOption(4);"" " & ">")
        vAllVidMenu.Append("<span class='mnut'>Most viewed</span>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("<li>")
        vAllVidMenu.Append("<div class='mnus'></div>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("<li class='mnutc' " & " " & "onclick=""window.external.doVideoSearchOption(1);"" " & ">")
        vAllVidMenu.Append("<span class='mnut'>Find duplicate videos</span>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("<li class='mnutc' " & " " & "onclick=""window.external.doVideoSearchOption(2);"" " & ">")
        vAllVidMenu.Append("<span class='mnut'>Find inaccessible videos</span>")
        vAllVidMenu.Append("</li>")
        vAllVidMenu.Append("</ul></div>")

        vPageHTML.Append(vAllVidMenu.ToString)
        vAllVidMenu.Clear()
    End Sub

    Public Sub buildMovieSearchMenu(ByRef vPageHTML As StringBuilder, Optional ByVal imore As Integer = 0, Optional tot As Integer = 0, Optional ByVal updateVideoLibrarySavedSearchNodes As Boolean = False, Optional ByVal updateVideoLibraryRecentSearchNodes As Boolean = False)
        Dim idx As Integer = 0
        Dim idx2 As Integer = 0
        Dim vUseTwoColumns As Boolean = False
        Dim vSearchMenu As New StringBuilder
        Dim vSearchMenuSaves As New StringBuilder
        Dim vSearchMenuItems As New StringBuilder
        Dim vSearchTermList As New List(Of String)
        Dim vSearchTermHistoryList As New List(Of String)
        vSearchMenu.Append("<ul class='mnucc'>")
        ' Gets the distinct saved-search names stored for video searches, sorted ascending. The
        ' reserved last-search entries are filtered out inside the loop.
        Dim vSavedSearchList = (From recset In db.searchcriteria Where recset.movie = EZFPSEARCHVIDS Select recset.category Order By category Ascending).Distinct
        Dim bSavedSearchHdrSet As Boolean = False
        For Each sName As String In vSavedSearchList
            If sName <> EZFPLASTVIDSEARCH And sName <> EZFPLASTPICSEARCH Then
                ' The first kept name opens the container and the "Saved Searches" header. Every
                ' later name instead checks whether the current column is full.
                If bSavedSearchHdrSet = False Then
                    vSearchMenuSaves.Append("<div class='mnucontainerbr'>")
                    vSearchMenuSaves.Append("<div class='mnublock'>")
                    vSearchMenuSaves.Append("<ul class='mnucc'>")
                    vSearchMenuItems.Append("<li class='mnutc-hdr'>")
                    vSearchMenuItems.Append("<span class=""mnu-hdr"">")
                    vSearchMenuItems.Append("Saved Searches")
                    vSearchMenuItems.Append(getSettingsMenuIconPNG(2))
                    vSearchMenuItems.Append("</span>")
                    vSearchMenuItems.Append("</li>")
                    bSavedSearchHdrSet = True
                Else
                    ' Worked example with g_menuitemspercolumn = 10: the first name sets idx to 1,
                    ' and names 2 to 10 raise it to 10. The 11th name finds idx = 10, so it opens
                    ' a new block with a blank header cell and starts the count again. Only
                    ' equality is tested, so every further multiple starts another block.
                    If idx = g_menuitemspercolumn Then
                        vUseTwoColumns = True
                        idx = 0
                        vSearchMenuSaves.Append("</ul></div>")
                        vSearchMenuSaves.Append("<div class='mnublock'>")
                        vSearchMenuSaves.Append("<ul class='mnucc'>")
                        vSearchMenuItems.Append("<li class='mnutc-hdr' style='border-left:none !important;'>")
                        vSearchMenuItems.Append("&nbsp;")
                        vSearchMenuItems.Append("</li>")
                    End If
                End If
                idx += 1
                ' The element id is built from the stripped name. data-idx is the name's position
                ' in vSearchTermList, which is stored under key 1 below.
                Dim vSearchName As String = "search_" & stripCharacters(sName)
                vSearchTermList.Add(sName)
                vSearchMenuItems.Append("<li class='mnutc ezfp-videosearch-menuitem' id='" & vSearchName & "' ")
                vSearchMenuItems.Append(" data-idx='" & vSearchTermList.Count - 1 & "'")
                vSearchMenuItems.Append(">")
                vSearchMenuItems.Append("<span class='mnut'>" & sName & "</span>")
                vSearchMenuItems.Append("</li>")
                ' Every item is written to both builders, so whichever layout is chosen at the end
                ' already holds all items.
                vSearchMenu.Append(vSearchMenuItems.ToString)
                vSearchMenuSaves.Append(vSearchMenuItems.ToString)
                vSearchMenuItems.Clear()
                idx2 += 1
            End If
        Next
        vSavedSearchList = Nothing
        If bSavedSearchHdrSet Then
            vSearchMenu.Append(vSearchMenuItems.ToString)
            vSearchMenuSaves.Append(vSearchMenuItems.ToString)
            vSearchMenuItems.Clear()
        End If
        ' Replaces whatever list was previously stored under key 1 with this build's names.
        ezfpUserMediaCollection.Remove(1)
        ezfpUserMediaCollection.Add(1, vSearchTermList)

        ' The recent-searches section is written only when the history holds at least one entry.
        If ezfp_VideoSearchHistoryCollection.Count > 0 Then
            idx = 0
            ' In the block layout, the saved-searches container must be closed before the
            ' recent-searches container is opened.
            If vUseTwoColumns Then
                vSearchMenuSaves.Append("</ul>")
                vSearchMenuSaves.Append("</div>")
                vSearchMenuSaves.Append("</div>")
            End If
            vSearchMenuSaves.Append("<div class='mnucontainer'>")
            vSearchMenuSaves.Append("<div class='mnublock'>")
            vSearchMenuSaves.Append("<ul class='mnucc'>")
            ' The spacer goes only into the single-list menu, and only if saved-search items were
            ' written before it.
            If idx2 > 0 Then
                vSearchMenu.Append("<li>")
                vSearchMenu.Append("<div style='height:10px;' class='mnus-noline'></div>")
                vSearchMenu.Append("</li>")
            End If
            vSearchMenuItems.Append("<li class='mnutc-hdr'>")
            vSearchMenuItems.Append("<span class=""mnu-hdr"">")
            vSearchMenuItems.Append("Recent Searches")
            vSearchMenuItems.Append(getClearMenuIconPNG(0))
            vSearchMenuItems.Append("</span>")
            vSearchMenuItems.Append("</li>")
            ' Walks the history from the highest index down, so the last stored entry is listed
            ' first.
            For itx = ezfp_VideoSearchHistoryCollection.Count - 1 To 0 Step -1
                Dim vobj As VideoHistoryObj = ezfp_VideoSearchHistoryCollection.Values(itx)
                idx += 1
                ' The history index, as a string, is used in the element id and stored in the
                ' list. For example, with 3 entries the stored values "2", "1", "0" get data-idx
                ' 0, 1, 2.
                Dim vShortName As String = itx
                Dim vSearchPhrase As String = vobj.name.Replace("<br>", " ")
                Dim vTruncated As Boolean = False
                ' A 60-character phrase becomes its first 47 characters plus "...", 50 characters
                ' in all. Phrases of 50 characters or fewer are left intact.
                If vSearchPhrase.Length > 50 Then
                    vSearchPhrase = vSearchPhrase.Substring(0, 47) & "..."
                    vTruncated = True
                End If
                vSearchPhrase = WebUtility.HtmlEncode(vSearchPhrase)
                vSearchTermHistoryList.Add(vShortName)
                vSearchMenuItems.Append("<li class=""mnutc ezfp-videorecentsearch-menuitem"" id=""ezfp-recent-search-" & vShortName & """")
                If vTruncated Then
                    ' The full phrase goes in the tooltip with double quotes removed, so it cannot
                    ' end the title attribute early.
                    vSearchMenuItems.Append(" title=""" & stripDescriptors(vobj.name.Replace("<br>", " ").Replace("""", "")) & """")
                End If
                vSearchMenuItems.Append(" data-idx=""" & vSearchTermHistoryList.Count - 1 & """")
                vSearchMenuItems.Append(">")
                vSearchMenuItems.Append("<span class=""mnut"">" & stripDescriptors(vSearchPhrase) & "</span>")
                vSearchMenuItems.Append("</li>")
                vSearchMenu.Append(vSearchMenuItems.ToString)
                vSearchMenuSaves.Append(vSearchMenuItems.ToString)
                vSearchMenuItems.Clear()
                idx2 += 1
            Next
            vSearchMenu.Append(vSearchMenuItems.ToString)
            vSearchMenuSaves.Append(vSearchMenuItems.ToString)
            vSearchMenuItems.Clear()
        End If
        ' This closes the open list in each builder. The block layout also needs its block and
        ' container closed.
        vSearchMenu.Append("</ul>")
        vSearchMenuSaves.Append("</ul>")
        vSearchMenuSaves.Append("</div>") 'end mnublock
        vSearchMenuSaves.Append("</div>") 'end mnucontainer

        ' Key 4 receives the history indices, so a recent-search data-idx resolves to an index in
        ' the history collection.
        ezfpUserMediaCollection.Remove(4)
        ezfpUserMediaCollection.Add(4, vSearchTermHistoryList)

        ' The block layout is used only after the saved searches overflowed one column; otherwise
        ' the flat list is emitted.
        If vUseTwoColumns = True Then
            vPageHTML.Append(vSearchMenuSaves.ToString)
        Else
            vPageHTML.Append(vSearchMenu.ToString)
        End If
        vSearchMenu.Clear()
        vSearchMenuSaves.Clear()

        ' Re-expands the named node in the library tree and tells its page to refresh that node's
        ' data by key.
        If updateVideoLibrarySavedSearchNodes Then
            doFolderVidExpanded("Saved Searches", 2, "")
            execJSScript(wbFolderVids, "doUpdateNodeDataByKey(""ezfpsearches"");", False)
        End If

        If updateVideoLibraryRecentSearchNodes Then
            doFolderVidExpanded("Recent Searches", 2, "")
            execJSScript(wbFolderVids, "doUpdateNodeDataByKey(""ezfprecentsearches"");", False)
        End If
    End Sub

    ''' <summary>
    ''' An mtype of 0 clears video history and 1 clears image history. Any other value still shows
    ''' the prompt and rebuilds the menu after a Yes, but clears nothing.
    ''' </summary>
    Public Sub doClearRecentSearches(ByVal mtype As Integer)
        Dim bConfirmResult As MsgBoxResult = MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox("Clear all recent " & If(mtype = 0, "video", "image") & " searches?", vbQuestion, vbYesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        If bConfirmResult = MsgBoxResult.Yes Then
            Select Case mtype
                Case 0
                    ezfp_VideoSearchHistoryCollection.Clear()
                    ' The matching cache file is deleted along with the in-memory history.
                    KillFiles(ezfpCacheFolder & "\video_rs.bin", False)
                Case 1
                    ezfp_ImageSearchHistoryCollection.Clear()
                    KillFiles(ezfpCacheFolder & "\image_rs.bin", False)
            End Select
            ' The menu is rebuilt only after a Yes, so it reflects the now-empty history.
            rebuildWebSearchMenu(True)
        End If
    End Sub

#End Region

End Class
