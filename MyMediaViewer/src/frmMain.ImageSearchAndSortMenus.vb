' Builds the HTML for the form's pop-up menus: saved and recent image searches, and the sort
' choices for movies, pictures, video folders, image folders and the video playlist. It also
' handles several menu, toolbar and duplicate-image actions. Each build method appends markup to a
' StringBuilder the caller passes in. In the sort menus the active choice gets a bullet and no
' click handler, while every other choice calls a window.external method with a command value.
' buildPictureSearchMenu stores its saved-name and recent-index lists in ezfpUserMediaCollection
' under 2 and 5, and the data-idx attributes it writes are positions in those lists. The
' duplicate-image methods share bFindImgDuplicates: doFindImageDuplicates sets it before
' reloading, and the flag is cleared and the view reloaded once totalPictureCount is zero.
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Net
Imports Ionic.Zip
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel
Imports MediaInfo
Imports HtmlAgilityPack
Imports SharpCompress.Common
Imports SharpCompress.Reader
Imports SharpCompress.Writer

Partial Public Class frmMain
    Inherits EZFPExtendedForm


    ''' <summary>
    ''' Builds two versions of the menu at once. pagehtml1 is one flat list; pagehtml2 starts a new
    ''' column block after every g_menuitemspercolumn saved searches. Only one version reaches
    ''' vPageHTML: the column version if a column break happened, otherwise the flat list. Nothing
    ''' is appended when there are no saved or recent entries.
    ''' </summary>
    Public Sub buildPictureSearchMenu(ByRef vPageHTML As StringBuilder, ByVal bHasSaveOption As Boolean, Optional ByVal imore As Integer = 0, Optional ByVal tot As Integer = 0, Optional ByVal updateImageLibrarySavedSearchNodes As Boolean = False, Optional ByVal updateImageLibraryRecentSearchNodes As Boolean = False)
        Dim cnt As Integer = 0
        Dim savedsearch As Integer = 0
        Dim bUsingColumns As Boolean = False
        Dim pagehtml1 As StringBuilder = New StringBuilder()
        Dim pagehtml2 As StringBuilder = New StringBuilder()
        Dim htmlContents As StringBuilder = New StringBuilder()
        ' These lists are the lookup tables for the data-idx values written into the items, so
        ' their order must match the order the items are emitted.
        Dim k_searchCriteriaSaved As List(Of String) = New List(Of String)
        Dim k_searchCriteriaRecent As List(Of String) = New List(Of String)

        pagehtml1.Append("<ul class='mnucc'>")

        ' Reads the distinct category names, in sorted order, of the searchcriteria rows marked as
        ' picture searches; each name becomes one saved-search item.
        Dim rdata As IQueryable(Of String) = From recset In db.searchcriteria Where recset.movie = "{EZFPSEARCHPICS}" Select recset.category Order By category Distinct
        Dim bfirst As Boolean = False
        For Each sname As String In rdata
            ' The two reserved last-search categories are skipped, so they never appear as saved
            ' searches or take an index in k_searchCriteriaSaved.
            If sname <> "{EZFPLASTVIDSEARCH}" And sname <> "{EZFPLASTPICSEARCH}" Then
                ' The first kept name opens the column container. It also writes the "Saved
                ' Searches" header into htmlContents, so both the flat and the column versions get
                ' the header.
                If Not bfirst Then
                    pagehtml2.Append("<div class='mnucontainerbr'>")
                    pagehtml2.Append("<div class='mnublock'>")
                    pagehtml2.Append("<ul class='mnucc'>")
                    htmlContents.Append("<li class='mnutc-hdr'>")
                    htmlContents.Append("<span class=""mnu-hdr"">")
                    htmlContents.Append("Saved Searches")
                    htmlContents.Append(getSettingsMenuIconPNG(3))
                    htmlContents.Append("</span>")
                    htmlContents.Append("</li>")
                    bfirst = True
                ElseIf savedsearch = g_menuitemspercolumn Then
                    bUsingColumns = True
                    savedsearch = 0
                    pagehtml2.Append("</ul></div>")
                    pagehtml2.Append("<div class='mnublock'>")
                    pagehtml2.Append("<ul class='mnucc'>")
                    htmlContents.Append("<li class='mnutc-hdr' style='border-left:none !important;'>")
                    htmlContents.Append("&nbsp;")
                    htmlContents.Append("</li>")
                End If

                savedsearch += 1
                Dim sid As String = "search_" & stripCharacters(sname)
                k_searchCriteriaSaved.Add(sname)
                htmlContents.Append("<li class='mnutc ezfp-imagesearch-menuitem' id='" & sid & "' ")
                ' data-idx is the item's position in k_searchCriteriaSaved, so the first saved
                ' name is 0, the second 1, and so on.
                htmlContents.Append(" data-idx='" & CStr(k_searchCriteriaSaved.Count - 1) & "'")
                htmlContents.Append(">")
                htmlContents.Append("<span class='mnut'>" & sname & "</span>")
                htmlContents.Append("</li>")
                ' The same fragment goes to both builders and is then cleared, so the two versions
                ' hold identical items and differ only in their column wrappers.
                pagehtml1.Append(htmlContents.ToString)
                pagehtml2.Append(htmlContents.ToString)
                htmlContents.Clear()
                cnt += 1
            End If
        Next
        rdata = Nothing
        'Finish off the DOM/CSS columns
        If bfirst Then
            pagehtml1.Append(htmlContents.ToString)
            pagehtml2.Append(htmlContents.ToString)
            htmlContents.Clear()
        End If

        ' Replaces the entry stored for 2 with this build's list of saved names, which the emitted
        ' data-idx values index into.
        ezfpUserMediaCollection.Remove(2)
        ezfpUserMediaCollection.Add(2, k_searchCriteriaSaved)

        'MAINTAIN LAST N SAVED SEARCH CRITERIA FOR RECALL
        If ezfp_ImageSearchHistoryCollection.Count > 0 Then
            savedsearch = 0
            ' When columns were used, closes the open list, block and container before opening a
            ' separate container for the recent searches.
            If bUsingColumns Then
                pagehtml2.Append("</ul>")
                pagehtml2.Append("</div>")
                pagehtml2.Append("</div>")
            End If
            pagehtml2.Append("<div class='mnucontainer'>")
            pagehtml2.Append("<div class='mnublock'>")
            pagehtml2.Append("<ul class='mnucc'>")

            ' The flat list gets a spacer between the two sections only when saved-search items
            ' came before it.
            If cnt > 0 Then
                pagehtml1.Append("<li>")
                pagehtml1.Append("<div style='height:10px;' class='mnus-noline'></div>")
                pagehtml1.Append("</li>")
            End If
            htmlContents.Append("<li class='mnutc-hdr'>")
            htmlContents.Append("<span class=""mnu-hdr"">")
            htmlContents.Append("Recent Searches")
            htmlContents.Append(getClearMenuIconPNG(1))
            htmlContents.Append("</span>")
            htmlContents.Append("</li>")

            ' Walks the history from the last index down to 0, so items appear in reverse of the
            ' collection's order. With three entries, the ids are ezfp-recent-search-2, 1, 0 and
            ' the data-idx values are 0, 1, 2. k_searchCriteriaRecent then holds "2", "1", "0",
            ' which maps each data-idx back to its history position.
            Dim i As Integer = ezfp_ImageSearchHistoryCollection.Count - 1
            Do Until i < 0
                ' Values are taken by position, so the history collection's enumeration order
                ' decides which entry goes with each index.
                Dim mdata As ImageHistoryObj = ezfp_ImageSearchHistoryCollection.Values.ElementAtOrDefault(i)
                savedsearch += 1
                Dim iid As String = CStr(i)
                Dim searchName As String = mdata.name.Replace("<br>", " ")
                Dim bLongSearchName As Boolean = False
                ' Names over 50 characters are cut to 47 plus "...", giving exactly 50. For
                ' example, a 60-character name shows as 50 characters, and the full name goes into
                ' the title tooltip.
                If searchName.Length > 50 Then
                    searchName = searchName.Substring(0, 47) & "..."
                    bLongSearchName = True
                End If
                ' Encoding happens after truncation, so the 50-character limit counts raw
                ' characters and an entity is never cut in half.
                searchName = System.Net.WebUtility.HtmlEncode(searchName)
                k_searchCriteriaRecent.Add(iid)
                htmlContents.Append("<li class=""mnutc ezfp-imagerecentsearch-menuitem"" id=""ezfp-recent-search-" & iid & """")
                If bLongSearchName Then
                    ' Double quotes are removed from the tooltip text because the title attribute
                    ' itself is delimited by double quotes.
                    htmlContents.Append(" title=""" & stripDescriptors(mdata.name.Replace("<br>", " ").Replace("""", "")) & """")
                End If
                htmlContents.Append(" data-idx=""" & CStr(k_searchCriteriaRecent.Count - 1) & """")
                htmlContents.Append(">")
                htmlContents.Append("<span class=""mnut"">" & stripDescriptors(searchName) & "</span>")
                htmlContents.Append("</li>")
                pagehtml1.Append(htmlContents.ToString)
                pagehtml2.Append(htmlContents.ToString)
                htmlContents.Clear()
                cnt += 1

                i = i - 1
            Loop
            pagehtml1.Append(htmlContents.ToString)
            pagehtml2.Append(htmlContents.ToString)
            htmlContents.Clear()
        End If


        pagehtml1.Append("</ul>")
        pagehtml2.Append("</ul>")
        pagehtml2.Append("</div>")
        pagehtml2.Append("</div>")

        ' The recent list is stored even when empty, so whatever was stored for 5 by an earlier
        ' build is always replaced.
        ezfpUserMediaCollection.Remove(5)
        ezfpUserMediaCollection.Add(5, k_searchCriteriaRecent)

        If cnt > 0 Then
            If bUsingColumns Then
                vPageHTML.Append(pagehtml2.ToString)
            Else
                vPageHTML.Append(pagehtml1.ToString)
            End If
        End If
        pagehtml1.Clear()
        pagehtml2.Clear()

        ' Optionally rebuilds the matching node in the image folder tree, then tells the page in
        ' wbFolderPics to refresh that node's data by key.
        If updateImageLibrarySavedSearchNodes Then
            doFolderPicExpanded("Saved Searches", 3, "")
            execJSScript(Me.wbFolderPics, "doUpdateNodeDataByKey(""ezfpsearches"");", False)
        End If
        If updateImageLibraryRecentSearchNodes Then
            doFolderPicExpanded("Recent Searches", 3, "")
            execJSScript(Me.wbFolderPics, "doUpdateNodeDataByKey(""ezfprecentsearches"");", False)
        End If

    End Sub

    ''' <summary>
    ''' Uses the custom sort when isValidSingleImageFolder reports a single folder listing, and the
    ''' global image sort otherwise. Callers use the key to mark the active menu item.
    ''' </summary>
    Private Function getImageSortKeyParams() As mediaSort
        Dim mSorting As mediaSort
        Dim bIsFolderListing As Boolean = isValidSingleImageFolder()
        If bIsFolderListing Then
            mSorting.key = g_imagecustomsort.key
            mSorting.asc = g_imagecustomsort.asc
        Else
            mSorting.key = g_imagesort.key
            mSorting.asc = g_imagesort.asc
        End If
        getImageSortKeyParams = mSorting
    End Function
    ''' <summary>
    ''' The direction is ascending only when the stored direction string equals "ASC" exactly (a
    ''' case-sensitive comparison). Any other value reads as descending.
    ''' </summary>
    Private Function getVideoSortKeyParams() As mediaSort
        Dim mSorting As mediaSort
        Dim bIsFolderListing As Boolean = isValidSingleVideoFolder()
        If bIsFolderListing Then
            mSorting.key = videoFolderSortKey
            mSorting.asc = videoFolderSortDir.Equals("ASC")
        Else
            mSorting.key = mSortKey
            mSorting.asc = mSortDir.Equals("ASC")
        End If
        getVideoSortKeyParams = mSorting
    End Function

    ''' <summary>
    ''' Each entry in sortOptions is "key|label", and entries are separated by ":". For example,
    ''' "plays|Views" shows "Views" and calls doMovieOptions('plays'). The key that matches the
    ''' current sort gets a bullet and no onclick, so clicking it does nothing.
    ''' </summary>
    Private Sub buildMovieSortMenu(ByRef vPageHTML As StringBuilder)
        Dim optid = 1
        Dim sortOptions() As String = Split("addeddate|Added date:filedate|Created date:width|Dimensions:filename|Filename:filesize|Filesize:kbps|Kbps:length|Length:mpaa|MPAA:fullpath|Path:rating|Rating:title|Title:extension|Type:plays|Views", ":")
        Dim mSorting As mediaSort = getVideoSortKeyParams()
        vPageHTML.Append("<ol class='mnucc'>")
        For Each Item As String In sortOptions
            Dim optn() As String = Split(Item, "|")
            Select Case optn(0).ToLower(System.Globalization.CultureInfo.InvariantCulture)
                Case "itemnum", "checksum", "id", "thumb", "bookmarks"
                    'Do nothing, these are not sortable 
                Case Else
                    vPageHTML.Append("<li class='mnutc'")
                    vPageHTML.Append(" " & If(optn(0).ToLower(System.Globalization.CultureInfo.InvariantCulture) = mSorting.key, "", "onclick=""window.external.doMovieOptions('" & optn(0).ToLower(System.Globalization.CultureInfo.InvariantCulture) & "');""") & " ")
                    vPageHTML.Append(">")
                    vPageHTML.Append("<span class='hh2 ezfp-sm1'>" & If(optn(0).ToLower(System.Globalization.CultureInfo.InvariantCulture) = mSorting.key, "&bull;", "") & "</span><span class='mnut'>" & optn(1) & "</span>")
                    vPageHTML.Append("</li>")
            End Select
            optid = optid + 1
        Next
        ' The direction items send 'ASC' or 'DESC' through the same doMovieOptions call as the
        ' keys.
        buildSortOptionsMenu(vPageHTML, mSorting.asc, "onclick=""window.external.doMovieOptions('ASC');"" ", "onclick=""window.external.doMovieOptions('DESC');"" ", False)
        buildCustomSortOptionsMenu(vPageHTML, mediaTypes.movie)
        vPageHTML.Append("</ol>")
    End Sub
    ''' <summary>
    ''' Only the direction that is not active gets its click attribute, so clicking the current
    ''' direction does nothing. When nospacer is False, a separator line is written first to set the
    ''' direction pair apart from the key items above it.
    ''' </summary>
    Private Sub buildSortOptionsMenu(ByRef vPageHTML As StringBuilder, ByVal ascending As Boolean, ByVal ascClick As String, ByVal descClick As String, Optional ByVal nospacer As Boolean = False)
        If Not nospacer Then
            vPageHTML.Append("<li>")
            vPageHTML.Append("<div class='mnus'></div>")
            vPageHTML.Append("</li>")
        End If
        vPageHTML.Append("<li class='mnutc'")
        If Not ascending Then
            vPageHTML.Append(ascClick)
        End If
        vPageHTML.Append(">")
        vPageHTML.Append("<span class='hh2 ezfp-sm2'>" & IIf(ascending, "&bull;", "") & "</span>")
        vPageHTML.Append("<span class='mnut'><span style='margin-right:8px;' class='glyphicon glyphicon-arrow-up'></span>Ascending</span>")
        vPageHTML.Append("</li>")
        vPageHTML.Append("<li class='mnutc'")
        If ascending Then
            vPageHTML.Append(descClick)
        End If
        vPageHTML.Append(">")
        vPageHTML.Append("<span class='hh2 ezfp-sm2'>" & IIf(Not ascending, "&bull;", "") & "</span>")
        vPageHTML.Append("<span class='mnut'><span style='margin-right:8px;' class='glyphicon glyphicon-arrow-down'></span>Descending</span>")
        vPageHTML.Append("</li>")
    End Sub
    ''' <summary>
    ''' Only command 2 does anything: it sets the navigation key for the current media type to 51
    ''' and starts that type's navigation timer, so the work runs on the timer tick rather than
    ''' inside the menu click. Other media types are ignored.
    ''' </summary>
    Public Sub doCustomSortOptions(ByVal cmd As Integer)
        Select Case cmd
            Case 2
                Select Case mediaType
                    Case mediaTypes.movies
                        ezfpVideoNavigationData.key = 51
                        tmrNavMovies.Enabled = True

                    Case mediaTypes.pictures
                        ezfpImageNavigationData.key = 51
                        tmrNavImages.Enabled = True
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Writes a separator and a "Save as default" item that calls doCustomSortOptions(2) through
    ''' window.external.
    ''' </summary>
    Private Sub buildCustomSortOptionsMenu(ByRef vPageHTML As StringBuilder, ByVal mtype As mediaTypes)
        vPageHTML.Append("<li>")
        vPageHTML.Append("<div class='mnus'></div>")
        vPageHTML.Append("</li>")
        vPageHTML.Append("<li class='mnutc' onclick='window.external.doCustomSortOptions(2);'>")
        vPageHTML.Append("<span class='hh2 ezfp-sm2'></span>")
        vPageHTML.Append("<span class='mnut'><span style='margin-right:8px;' class='glyphicon glyphicon-floppy-disk'></span>Save as default</span>")
        vPageHTML.Append("</li>")
    End Sub
    ''' <summary>
    ''' Both directions call the same command 3, so the handler receives no direction. The separator
    ''' is suppressed because this menu has no key items above the direction pair.
    ''' </summary>
    Private Sub buildVideoPlaylistSortMenu(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<ol class='mnucc'>")
        buildSortOptionsMenu(vPageHTML, g_videoplaylistsort.asc, "onclick=""window.external.doPlaylistViewOptions(3);"" ", "onclick=""window.external.doPlaylistViewOptions(3);"" ", True)
        vPageHTML.Append("</ol>")
    End Sub

    ''' <summary>
    ''' sortOptions, sortLabels and sortValues are parallel arrays aligned by pIdx. For example,
    ''' "name" is labelled "Folder Name" and sends 1 as the last argument of doVideoFolderOptions.
    ''' </summary>
    Private Sub buildVideoFolderSortMenu(ByRef vPageHTML As StringBuilder)
        Dim pIdx As Integer = 0
        Dim sortOptions() As String = Split("date:name:path", ":")
        Dim sortLabels() As String = Split("Created Date:Folder Name:Path", ":")
        Dim sortValues() As String = Split("0:1:2", ":")
        vPageHTML.Append("<ol class='mnucc'>")
        For Each Item As String In sortOptions
            vPageHTML.Append("<li class='mnutc'")
            vPageHTML.Append(" ")
            vPageHTML.Append(" " & IIf(Item = g_videofoldersort.key, "", "onclick=""window.external.doVideoFolderOptions(-1, 7, 0, " & sortValues(pIdx) & ");""") & " ")
            vPageHTML.Append(">")
            vPageHTML.Append("<span class='hh2 ezfp-sm1'>" & IIf(Item = g_videofoldersort.key, "&bull;", "") & "</span><span class='mnut'>" & sortLabels(pIdx) & "</span>")
            vPageHTML.Append("</li>")
            pIdx += 1
        Next
        ' Both direction items send 100 as the last argument, the same call for either direction.
        buildSortOptionsMenu(vPageHTML, g_videofoldersort.asc, "onclick=""window.external.doVideoFolderOptions(-1, 7, 0, 100);"" ", "onclick=""window.external.doVideoFolderOptions(-1, 7, 0, 100);"" ", False)
        vPageHTML.Append("</ol>")
    End Sub
    ''' <summary>
    ''' Works like the video folder menu, but reads g_imagefoldersort and calls
    ''' doImageFolderOptions.
    ''' </summary>
    Private Sub buildImageFolderSortMenu(ByRef vPageHTML As StringBuilder)
        Dim pIdx As Integer = 0
        Dim sortOptions() As String = Split("date:name:path", ":")
        Dim sortLabels() As String = Split("Created Date:Folder Name:Path", ":")
        Dim sortValues() As String = Split("0:1:2", ":")
        vPageHTML.Append("<ol class='mnucc'>")
        For Each Item As String In sortOptions
            vPageHTML.Append("<li class='mnutc'")
            vPageHTML.Append(" ")
            vPageHTML.Append(" " & IIf(Item = g_imagefoldersort.key, "", "onclick=""window.external.doImageFolderOptions(-1, 7, 0, " & sortValues(pIdx) & ");""") & " ")
            vPageHTML.Append(">")
            vPageHTML.Append("<span class='hh2 ezfp-sm1'>" & IIf(Item = g_imagefoldersort.key, "&bull;", "") & "</span><span class='mnut'>" & sortLabels(pIdx) & "</span>")
            vPageHTML.Append("</li>")
            pIdx += 1
        Next
        buildSortOptionsMenu(vPageHTML, g_imagefoldersort.asc, "onclick=""window.external.doImageFolderOptions(-1, 7, 0, 100);"" ", "onclick=""window.external.doImageFolderOptions(-1, 7, 0, 100);"" ", False)
        vPageHTML.Append("</ol>")
    End Sub
    ''' <summary>
    ''' Each sort name maps, by position, to a label and a numeric command for doPictureOptions. For
    ''' example, "filesize" is labelled "Filesize" and sends 6. The active key comes from
    ''' getImageSortKeyParams, so a single folder listing marks the folder's custom key.
    ''' </summary>
    Private Sub buildPictureSortMenu(ByRef vPageHTML As StringBuilder)
        Dim pIdx As Integer = 0
        Dim mSorting As mediaSort = Me.getImageSortKeyParams()
        Dim sortNames() As String = Split("id:filedate:dimensions:filename:filesize:fullpath:rating:type", ":")
        Dim sortLabels() As String = Split("Added date:Created Date:Dimensions:Filename:Filesize:Path:Rating:Type", ":")
        Dim sortValues() As String = Split("11:4:12:5:6:13:7:14", ":")
        vPageHTML.Append("<ol class='mnucc'>")
        For Each Item As String In sortNames
            vPageHTML.Append("<li class='mnutc'")
            vPageHTML.Append(" ")
            vPageHTML.Append(" " & IIf(Item = mSorting.key, "", "onclick=""window.external.doPictureOptions(" & sortValues(pIdx) & ");""") & " ")
            vPageHTML.Append(">")
            vPageHTML.Append("<span class='hh2 ezfp-sm1'>" & IIf(Item = mSorting.key, "&bull;", "") & "</span><span class='mnut'>" & sortLabels(pIdx) & "</span>")
            vPageHTML.Append("</li>")
            pIdx += 1
        Next
        ' Both direction items send 100, and "Save as default" follows, as in the movie menu.
        buildSortOptionsMenu(vPageHTML, mSorting.asc, "onclick=""window.external.doPictureOptions(100);"" ", "onclick=""window.external.doPictureOptions(100);"" ", False)
        buildCustomSortOptionsMenu(vPageHTML, mediaTypes.picture)
        vPageHTML.Append("</ol>")
    End Sub

    Public Sub doIteratePicsOnPage(ByVal id As String)
    End Sub

    ''' <summary>
    ''' FolderPopUpMenu.Tag names the browser control the menu was opened from. For pictures, if the
    ''' other filter (tags or folders) still has checked items, the search is run again instead of
    ''' clearing the filters, so the remaining selection stays applied.
    ''' </summary>
    Private Sub FolderUncheckAllMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderUncheckAllMenuItem.Click
        Select Case FolderPopUpMenu.Tag
            Case "wbFolderVids"
                clearVidFolderChecked(False)
                clearSearchFilters(False, True, False, False, False, False)
            Case "wbFolderPics"
                clearPicFolderChecked(False)
                If piccheckedtags.Count > 0 Then
                    performMediaSearch(False)
                Else
                    clearSearchFilters(False, True, False, False, False, False)
                End If
            Case "wbTagsVids"
                clearVidTagChecked(True)
                clearSearchFilters(False, True, False, False, False, False)
            Case "wbTagsPics"
                clearPicTagChecked(True)
                If piccheckedfolders.Count > 0 Then
                    performMediaSearch(False)
                Else
                    clearSearchFilters(False, True, False, False, False, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Passes 2 for movies and 3 for pictures to refreshPaths; other media types do nothing.
    ''' </summary>
    Private Sub FolderRefreshlMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderRefreshlMenuItem.Click
        Select Case mediaType
            Case mediaTypes.movies
                Call refreshPaths(2, False)
            Case mediaTypes.pictures
                Call refreshPaths(3, False)
        End Select
    End Sub


    ''' <summary>
    ''' Paints the menu strip with the same gradient and header colour as the toolbar.
    ''' </summary>
    Private Sub MenuStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MenuStrip1.Paint
        gradientFillControl(Me.MenuStrip1, e.Graphics, True, g_programColors.cPageHdrBackcolor, 30)
    End Sub


    Private Sub ToolBarStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarStrip1.MouseEnter
    End Sub

    ''' <summary>
    ''' The cursor is assigned only when it differs from the arrow, so repeated mouse-enter events
    ''' do not reset it each time.
    ''' </summary>
    Private Sub MenuStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip1.MouseEnter
        If Me.MenuStrip1.Cursor <> Cursors.Arrow Then Me.MenuStrip1.Cursor = Cursors.Arrow
    End Sub

    Private Sub ToolBarStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ToolBarStrip1.Paint
        gradientFillControl(Me.ToolBarStrip1, e.Graphics, True, g_programColors.cPageHdrBackcolor, 30)
    End Sub

    Private Sub OpenPictureWithToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenPictureWithToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Maps commands 1 to 4 to the duplicate search, the inaccessible-file search and two movie
    ''' navigation commands; any other value does nothing.
    ''' </summary>
    Public Sub doVideoSearchOption(ByVal cmd As Integer)

        Select Case cmd
            Case 1
                doFindVidDuplicates()
            Case 2
                doFindVidInaccessible()
            Case 3
                doMovieNavigate(4, "")
            Case 4
                doMovieNavigate(5, "")
        End Select
    End Sub
    ''' <summary>
    ''' Clears the duplicate flag before reloading, so the reload shows the normal image list.
    ''' </summary>
    Public Sub doClearImageDuplicates()
        bFindImgDuplicates = False
        doReloadImageObject(True, "", False)
    End Sub
    ''' <summary>
    ''' When unlicensed, only the registration prompt appears. Otherwise the image filters are
    ''' cleared first so the duplicate listing is not narrowed by them. Status updates are held off
    ''' with g_bypassStatusUpdate while the reload runs.
    ''' </summary>
    Public Sub doFindImageDuplicates()
        If g_isUnlicensed Then
            showRegistrationPrompt()
        Else
            displayStatus("Searching for duplicates...", False, -1, False)
            g_bypassStatusUpdate = True
            bFindImgDuplicates = True
            imagePageView = PageView.standard
            If g_ezfp_image_filters.hasFilters Then Call doClearImageFilters(0, False)
            doReloadImageObject(True, "", False)
            g_bypassStatusUpdate = False
            displayStatus("", False, -1, False)
            bFindImgDuplicatesMsg = False
            ' After the reload, totalPictureCount is the number of images in the duplicate
            ' listing. A count above zero sets bFindImgDuplicatesMsg. Zero clears the duplicate
            ' flag, shows "No duplicates found" and reloads the normal view.
            If totalPictureCount > 0 Then
                bFindImgDuplicatesMsg = True
            Else
                bFindImgDuplicates = False 'Reset duplicate check flag
                showCursor(0)
                Dim tmsg As String = ""
                frmEZFPMessageBox.showEZFPMsgBox("No duplicates found", SEE_MASK_NOCLOSEPROCESS, 0, "EazyFlixPix", "", False, False, Nothing, 0, tmsg, False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                doReloadImageObject(True, "", False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' id is the image to keep; idx is its position in tblPictures and supplies the checksum. Every
    ''' other picture with the same checksum is queued in the process-file list. For example, if
    ''' three files share a checksum and id 7 is kept, two are queued. deleteImage is called only
    ''' when at least one file is queued.
    ''' </summary>
    Public Sub doPurgeDuplicateImages(ByVal id As Integer, ByVal idx As Integer)
        Try
            Dim vDupeList As List(Of pictures)
            Dim p As pictures
            frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

            Dim checksum As String = tblPictures(idx).checksum
            ' An empty checksum skips all matching, so no file is queued or deleted.
            If checksum <> "" Then 'Any image with a checksum is eligible
                'Check for already existing ones - one must always remain!
                vDupeList = tblPictures.FindAll(Function(pitem As pictures) pitem.checksum = checksum)
                For Each p In vDupeList
                    If p.ID <> id Then 'Queue up all but this one
                        frmEZFPProcessFiles.doAddFileToList(p.fullpath & p.filename, 1, CStr(p.ID))
                    End If
                Next
                If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then deleteImage(True, id, checksum, Nothing)
            End If
            ' Resets the duplicate checkbox image for the kept item in WebBrowser2, whether or not
            ' anything was deleted.
            execJSScript(WebBrowser2, "document.getElementById('" & CStr(id) & "_dupechk').src = '../graphics/ezfp_checkbox_off.png'")
            ' When no pictures remain in the listing, duplicate mode ends with a message and the
            ' normal view is reloaded.
            If totalPictureCount = 0 Then
                bFindImgDuplicates = False
                Dim tmsg As String = ""
                frmEZFPMessageBox.showEZFPMsgBox("Duplicate processing complete.", SEE_MASK_NOCLOSEPROCESS, 0, "EazyFlixPix", "", False, False, Nothing, 0, tmsg, False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                doReloadImageObject(True, "", False)
            End If
        Catch e As Exception
            Dim tmsg As String = ""
            frmEZFPMessageBox.showEZFPMsgBox("Duplicate processing failed: " & e.Message, SEE_MASK_NOCLOSEPROCESS, 0, "EazyFlixPix", "", False, False, Nothing, 0, tmsg, False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
    End Sub


End Class
