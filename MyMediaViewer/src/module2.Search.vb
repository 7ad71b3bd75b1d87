Imports System.Data.SqlServerCe
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

''' <summary>
''' Search criteria and filters: the advanced search dialog (VideoSearch), the quick search, saved
''' searches (searchcriteria rows under "{EZFPSEARCHVIDS}" / "{EZFPSEARCHPICS}"), recent searches
''' and the settings of both (search_settings), and the filter panels of the pages.
''' </summary>
Partial Module module2

#Region "Constants & enums"

    ''' <summary>Saved-search names under which the last video / picture search is kept.</summary>
    Public Const EZFPLASTVIDSEARCH As String = "{EZFPLASTVIDSEARCH}"
    Public Const EZFPLASTPICSEARCH As String = "{EZFPLASTPICSEARCH}"
    Public Const EZFPSEARCHPICS As String = "{EZFPSEARCHPICS}"

    ''' <summary>
    ''' flag of doGlobalflagKeyword for a search-page tag (4 drops the exclude marker, 3 sets it).
    ''' </summary>
    Public Enum globalFlagType
        movieAddKeywrd = 3
        movieExcludeKywd = 4
    End Enum

    ''' <summary>quickSearchDropDownParams.cmd of a finished suggestion list (99 means nothing to show).</summary>
    Public Enum ezfpQuickSearchSuggestionParams
        ezfpQSS_ADD = 1
    End Enum

    ''' <summary>
    ''' Where a tag category filter is shown (webbrowserKey of doGlobalFilterTagCategory): 0 the main
    ''' window, 1 frmMediaInfo, 2 the search dialog (values matched with LIKE).
    ''' </summary>
    Public Enum tagSearchType
        search_tags_by_value_like = 2
    End Enum

    ''' <summary>videoCmd / imageCmd of a matching-content message about the folder shown (0 is about the tags).</summary>
    Public Enum MaxMatchingContentMsgInfo
        infoMessage = 1
    End Enum

    ''' <summary>Keys of frmMain.doMovieNavigate (ezfpVideoNavigationData.key) used by the search dialog.</summary>
    Public Enum doMediaNavigation
        ClearCurrentFilter = 6
    End Enum

#End Region

#Region "Variables"

    ' Filter panels of the pages.
    Public g_ezfp_video_filters As New ezfp_video_filters
    Public g_ezfp_image_filters As New ezfp_image_filters
    Public g_ezfp_videofolder_filters As New ezfp_videofolder_filters
    Public g_ezfp_imagefolder_filters As New ezfp_imagefolder_filters
    Public g_ezfp_videotag_filters As New ezfp_tag_filters
    Public g_ezfp_imagetag_filters As New ezfp_tag_filters

    ''' <summary>
    ''' Categories and folders of the media shown, with their counts, offered by the category and
    ''' folder filters of the page (keyed by the value; image categories by their ID).
    ''' </summary>
    Public Structure categoryFolderFilter
        Dim categories As Dictionary(Of String, CategoryFolderFilterCount)
        Dim folders As Dictionary(Of String, CategoryFolderFilterCount)
    End Structure
    Public EZFPFilterCategoryFolder_Videos As categoryFolderFilter
    Public EZFPFilterCategoryFolder_Images As categoryFolderFilter

    ''' <summary>
    ''' Quick filter on the file name pasted in front of the next condition of the picture queries:
    ''' empty or " filename like '%x%' AND ".
    ''' </summary>
    Public g_QuickImagefilter As String = ""
    Public g_QuickVideofilter As String = ""

    ''' <summary>
    ''' What the picture page shows besides a folder: "SEARCHFILTER" for search results,
    ''' "CATEGORY:x###pattern", "CATEGORY:x:PATH:path###pattern", "SLIDESHOW", "ALL:x###pattern".
    ''' </summary>
    Public filterpics As String = ""

    ''' <summary>Keyword clause of the picture / video search (" WHERE  (...) AND ", see performMediaSearch).</summary>
    Public keywordSearchJoin As String = ""
    Public vidkeywordSearchJoin As String = ""
    ''' <summary>Clause of the last column searched by doParseJoinQuery.</summary>
    Public videoSearchSQL As String = ""

    ''' <summary>Folder and category conditions of the search (ORed groups) and each group on its own.</summary>
    Public filterImagesByCategoryAndPath As String = ""
    Public filterVideosByCategoryAndPath As String = ""
    Public filterImagesByCategoryAndPathUnion As New Microsoft.VisualBasic.Collection
    Public filterVideosByCategoryAndPathUnion As New Microsoft.VisualBasic.Collection

    ''' <summary>Date, size, dimension, type, rating and orientation conditions of the search ("AND ...").</summary>
    Public gImageSearchAdditionalParams As String = ""
    Public gVideoSearchAdditionalParams As String = ""

    ''' <summary>Search criteria button chosen: 1 any tag, 2 all tags, 3 none of the tags, 4 untagged.</summary>
    Public g_searchFlagOption As Integer = 1

    ''' <summary>A single item to find by ID (doNavMediaItemByID); -1 when none.</summary>
    Public g_SearchImageByID As Integer = -1
    Public g_SearchVideoByID As Integer = -1

    ''' <summary>Tags of the search dialog (key lower-cased, value as shown; markers EZFP_EXACT_TAG/EZFP_EXCLUDE_TAG).</summary>
    Public g_movieSearchKeywords As New Dictionary(Of String, String)
    Public g_pictureSearchKeywords As New Dictionary(Of String, String)

    ''' <summary>Terms of the keyword text (parseKeywordSearchParams): key lower-cased, value the term.</summary>
    Public g_ezfpSearchParams As New Dictionary(Of String, String)

    ''' <summary>Name of the saved search shown ("" when none).</summary>
    Public g_MovieSavedSearch As String = ""
    Public g_PictureSavedSearch As String = ""
    ''' <summary>Category the video list is restricted to ("" when none).</summary>
    Public g_MovieCategorySearch As String = ""

    Public g_searchMatchingContent As New searchMatchingContentParams
    ''' <summary>The search was started from the matching content message (doNavigateMediaContent).</summary>
    Public g_useMatchingTagCount As Boolean = False
    Public ezfpquickSearchDropDownParams As New quickSearchDropDownParams

    ''' <summary>Fields searched by the quick search: "1" file name, "2" path, "3" tags, "4" title, "5" clip name (videos).</summary>
    Public ezfpQuickSearchModeVideos As String = "1"
    Public ezfpQuickSearchModeImages As String = "1"

    Public ezfpSQLObjectVideo As New ezfpSQLObject
    Public ezfpSQLObjectImage As New ezfpSQLObject
    Public ezfpSQLObjectSlideshow As New ezfpSQLObject

    ''' <summary>Recent searches, keys 0..Count-1 in the order added (the last is the newest).</summary>
    Public ezfp_VideoSearchHistoryCollection As New Dictionary(Of Integer, VideoHistoryObj)
    Public ezfp_ImageSearchHistoryCollection As New Dictionary(Of Integer, ImageHistoryObj)

    ''' <summary>search_settings ID of the settings of the search shown (0 when none).</summary>
    Public g_VideoSearchSettingsID As Integer = 0
    Public g_ImageSearchSettingsID As Integer = 0

    Public bHasVideoSearchCriteria As Boolean = False
    Public bHasPictureSearchCriteria As Boolean = False
    ''' <summary>The next search shown is recorded in the recent searches.</summary>
    Public bAddToSearchHistory As Boolean = False
    ''' <summary>A recent search is being replayed.</summary>
    Public gIsNavigationRecentSearchEvent As Boolean = False
    Public g_IsQuickSearch As Boolean = False
    ''' <summary>The quick-search suggestions are rebuilt on next use (keywords or tags changed).</summary>
    Public bRebuildQuickSearchMenu As Boolean = False
    ''' <summary>
    ''' Set before a checked category node opens its category: the next clearSearchFilters keeps the
    ''' checked folder nodes (and resets the flag).
    ''' </summary>
    Public g_BypassFolderNodeClear As Boolean = False
    ''' <summary>Tags changed in the settings dialog; the tag lists are reloaded when it closes.</summary>
    Public bUpdateSearchCriteria As Boolean = False

#End Region

#Region "Keyword text"

    ''' <summary>
    ''' Terms of a keyword text: "quoted text" is one exact term (marked with EZFP_EXACT_TAG), the
    ''' rest is split at commas, and a part without a path separator also at spaces. "-x" stays as
    ''' typed (splitNOTKeywords reads it as an excluded word).
    ''' </summary>
    Private Function getKeywordSearchTerms(ByVal text As String) As List(Of String)
        Dim terms As New List(Of String)
        If IsNothing(text) Then Return terms
        For Each m As Match In Regex.Matches(text, """([^""]*)""")
            If m.Groups(1).Value.Trim.Length > 0 Then terms.Add(m.Groups(1).Value.Trim & EZFP_EXACT_TAG)
        Next
        text = Regex.Replace(text, """[^""]*""", ",")
        For Each part As String In Split(text, ",")
            part = part.Trim
            If part.Length = 0 Then Continue For
            If part.Contains("\") Or part.Contains("/") Then
                terms.Add(part)
            Else
                For Each w As String In Regex.Split(part, "\s+")
                    If w.Trim.Length > 0 Then terms.Add(w.Trim)
                Next
            End If
        Next
        Return terms
    End Function

    ''' <summary>
    ''' Fills g_ezfpSearchParams with the terms of the keyword text (key lower-cased, the first
    ''' spelling kept).
    ''' </summary>
    Public Sub parseKeywordSearchParams(ByVal text As String)
        g_ezfpSearchParams.Clear()
        For Each term As String In getKeywordSearchTerms(text)
            Dim key As String = term.ToLower(System.Globalization.CultureInfo.InvariantCulture)
            If Not g_ezfpSearchParams.ContainsKey(key) Then g_ezfpSearchParams.Add(key, term)
        Next
    End Sub

    ''' <summary>
    ''' The excluded words of a keyword text ("-word"; a lone "-" is not one), without the minus.
    ''' </summary>
    Public Function splitNOTKeywords(ByVal text As String) As Dictionary(Of String, String)
        Dim notKeywords As New Dictionary(Of String, String)
        For Each term As String In getKeywordSearchTerms(text)
            If term.StartsWith("-") AndAlso term.Trim.Length > 1 Then
                Dim word As String = term.Substring(1)
                Dim key As String = word.ToLower(System.Globalization.CultureInfo.InvariantCulture)
                If Not notKeywords.ContainsKey(key) Then notKeywords.Add(key, word)
            End If
        Next
        Return notKeywords
    End Function

    ''' <summary>
    ''' parseKeywords True: the keyword text of a search is parsed into g_ezfpSearchParams (the
    ''' excluded words left to splitNOTKeywords); True when there is a term to search for.
    ''' parseKeywords False: keywords is the comma list a stored query joins on tmp_keyword (IDs,
    ''' paths); tmp_keyword is refilled with it and it is kept with the query of that media
    ''' (ezfpSQLObjectVideo for mtype 0/2, else ezfpSQLObjectImage). "{HASDATA}" means the rows are
    ''' already in tmp_keyword2.
    ''' </summary>
    Public Function hasKeywordData(ByVal keywords As String, Optional ByVal parseKeywords As Boolean = False, Optional ByVal mtype As Integer = 1) As Boolean
        If parseKeywords Then
            parseKeywordSearchParams(keywords)
            For Each key As String In g_ezfpSearchParams.Keys.ToList
                If key.StartsWith("-") AndAlso key.Length > 1 Then g_ezfpSearchParams.Remove(key)
            Next
            Return g_ezfpSearchParams.Count > 0
        End If

        If IsNothing(keywords) OrElse keywords.Trim.Length = 0 Then Return False
        If keywords = "{HASDATA}" Then Return True

        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                execSQLOnConnection("DELETE tmp_keyword", conn)
                For Each k As String In Split(keywords, ",")
                    If k.Trim.Length > 0 Then
                        execSQLOnConnection("INSERT INTO tmp_keyword (tmpkeyword) VALUES (@0)", conn, k.Trim)
                    End If
                Next
            End Using
        Catch ex As Exception
            Return False
        End Try

        If mtype = mediaTypes.movies Or mtype = mediaTypes.movie Then
            ezfpSQLObjectVideo.keywords = keywords
        Else
            ezfpSQLObjectImage.keywords = keywords
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drops connectors left without a condition by the pieces a query is pasted from: a trailing
    ''' AND / OR / WHERE, "WHERE AND" and "AND AND".
    ''' </summary>
    Public Function stripAndOrFromSQL(ByVal sql As String) As String
        If IsNothing(sql) Then Return ""
        sql = Regex.Replace(sql, "\bWHERE\s+(AND|OR)\b", "WHERE", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\b(AND|OR)\s+(AND|OR)\b", "$1", RegexOptions.IgnoreCase)
        sql = sql.Trim
        Dim m As Match = Regex.Match(sql, "\s+(AND|OR|WHERE)$", RegexOptions.IgnoreCase)
        While m.Success
            sql = sql.Substring(0, m.Index).Trim
            m = Regex.Match(sql, "\s+(AND|OR|WHERE)$", RegexOptions.IgnoreCase)
        End While
        Return sql
    End Function

    ''' <summary>
    ''' Display text without the markers the program puts in folder, category and keyword names
    ''' (root, multi-folder, category, favourites, quick access and content markers).
    ''' </summary>
    Public Function stripDescriptors(ByVal s As String) As String
        If IsNothing(s) Then Return ""
        s = stripFolderDescriptors(s)
        For Each marker As String In {EZFP_CATEGORY, EZFP_CONTENT_FOLDER, EZFP_CONTENT_MULTIPLEFOLDERS, EZFP_CONTENT_CATEGORY,
                                      EZFP_CONTENT_CLIP, "[EZFPFILENAME]"}
            If marker.Length > 0 Then s = s.Replace(marker, "")
        Next
        Return s
    End Function

    ''' <summary>
    ''' Folder path without the root, multi-folder, favourites and quick-access markers. The
    ''' category marker stays: callers test it to tell category entries from folders.
    ''' </summary>
    Public Function stripFolderDescriptors(ByVal s As String) As String
        If IsNothing(s) Then Return ""
        Return s.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_FAVORITE_FOLDERS, "").Replace(EZFP_QUICKACCESS_FOLDERS, "")
    End Function

#End Region

#Region "Clearing the search"

    ''' <summary>
    ''' Clears the search of the current media (mediaType 0 videos, else pictures): keyword text and
    ''' tags, folder and category conditions, saved search, quick filter and matching-content links.
    ''' bypassPageRefresh: the caller shows a page next; otherwise the unfiltered page is shown (all
    ''' videos, the image categories). keepSearchOptions: the additional options of the search
    ''' dialog (dates, sizes, directories...) stay. bUserViewFollows: a favourites / quick-access view
    ''' follows, so no page is shown here either. bypassFolderNodeClear: the checked folder and tag
    ''' nodes of the library stay (navigation keeps its place). keepFindFlags: the duplicate /
    ''' inaccessible search stays on. keepMediaFilters: the filter panels of the pages stay.
    ''' </summary>
    Public Sub clearSearchFilters(Optional ByVal bypassPageRefresh As Boolean = False,
                                  Optional ByVal keepSearchOptions As Boolean = False,
                                  Optional ByVal bUserViewFollows As Boolean = False,
                                  Optional ByVal bypassFolderNodeClear As Boolean = False,
                                  Optional ByVal keepFindFlags As Boolean = False,
                                  Optional ByVal keepMediaFilters As Boolean = False)
        If g_BypassFolderNodeClear Then
            bypassFolderNodeClear = True
            g_BypassFolderNodeClear = False
        End If
        Try
            g_ezfpSearchParams.Clear()
            g_IsQuickSearch = False

            If mediaType = mediaTypes.movies Then
                VideoSearch.cmboKeyword.Text = ""
                g_movieSearchKeywords.Clear()
                vidkeywordSearchJoin = ""
                videoSearchSQL = ""
                filterVideosByCategoryAndPath = ""
                filterVideosByCategoryAndPathUnion = New Microsoft.VisualBasic.Collection
                gVideoSearchAdditionalParams = ""
                g_MovieSavedSearch = ""
                g_MovieCategorySearch = ""
                g_QuickVideofilter = ""
                g_VideoSearchSettingsID = 0
                bHasVideoSearchCriteria = False
                ezfpSQLObjectVideo.keywords = ""
                With g_searchMatchingContent
                    .videoMessage = ""
                    .videoClipMessage = ""
                    .hasvideoFolderMsg = False
                    .hasvideoTagMsg = False
                End With
                If Not keepFindFlags Then
                    bFindVidDuplicates = False
                    bFindVidInaccessible = False
                End If
                If Not bypassFolderNodeClear Then
                    clearVidFolderChecked()
                    clearVidTagChecked(True)
                End If
            Else
                VideoSearch.cmboKeyword1.Text = ""
                g_pictureSearchKeywords.Clear()
                keywordSearchJoin = ""
                filterImagesByCategoryAndPath = ""
                filterImagesByCategoryAndPathUnion = New Microsoft.VisualBasic.Collection
                gImageSearchAdditionalParams = ""
                g_PictureSavedSearch = ""
                g_QuickImagefilter = ""
                g_ImageSearchSettingsID = 0
                bHasPictureSearchCriteria = False
                ezfpSQLObjectImage.keywords = ""
                If filterpics = "SEARCHFILTER" Then filterpics = ""
                With g_searchMatchingContent
                    .imageMessage = ""
                    .hasimageFolderMsg = False
                    .hasimageTagMsg = False
                End With
                If Not keepFindFlags Then bFindImgDuplicates = False
                If Not bypassFolderNodeClear Then
                    clearPicFolderChecked()
                    clearPicTagChecked(True)
                End If
            End If

            ' The tags shown in the search dialog follow the emptied list.
            Try
                execJSScript(VideoSearch.wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = '';", False)
            Catch ex As Exception
            End Try

            If Not keepSearchOptions Then doClearAllAdditionalSearchFilters(True)
            If Not keepMediaFilters Then frmMain.doClearAllMediaFilters()
        Catch ex As Exception
        End Try

        If bypassPageRefresh Or bUserViewFollows Then Exit Sub

        If mediaType = mediaTypes.movies Then
            ' The all-videos option is checked without rebuilding the page twice.
            If frmMain.optVidOptions1.Checked = False Then
                frmMain.bypassRebuildVidPage = True
                frmMain.optVidOptions1.Checked = True
                frmMain.bypassRebuildVidPage = False
            End If
            doClearNavigationVideoDataCache(False)
            refreshVideoRecordset(False, True)
            frmMain.doGenerateVideoPage("ALL", 1, "", False, False, "", 0, False)
        Else
            doClearNavigationImageDataCache(False)
            frmMain.doRaiseImageCategoryPageEvent(False)
        End If
    End Sub

    ''' <summary>
    ''' With clearOptions, unchecks the additional options of the search dialog for the current
    ''' media (dates, sizes, dimensions, bitrate, length, type, orientation, rating, bookmarks,
    ''' directories) and, unless keepKeywordText, empties the keyword box. Used when checking a folder
    ''' or tag node starts a search (frmSettings.chkFolderTagSearchClearsOptions).
    ''' </summary>
    Public Sub doClearAllAdditionalSearchFilters(ByVal clearOptions As Boolean, Optional ByVal keepKeywordText As Boolean = False)
        If Not clearOptions Then Exit Sub
        Try
            With VideoSearch
                If mediaType = mediaTypes.movies Then
                    .chkMovieDate.Checked = False
                    .chkMovieFilesize.Checked = False
                    .chkMovieWidth.Checked = False
                    .chkMovieHeight.Checked = False
                    .chkMovieKbps.Checked = False
                    .chkMovieLength.Checked = False
                    .chkMovieType.Checked = False
                    .chkVideoOrientation.Checked = False
                    .chkMovieRating.Checked = False
                    .chkBookmark.Checked = False
                    .VidSearchStarRating = ""
                    For i As Integer = 0 To .chkListDirectory.Items.Count - 1
                        .chkListDirectory.SetItemChecked(i, False)
                    Next
                    If Not keepKeywordText Then .cmboKeyword.Text = ""
                Else
                    .chkPictureDate.Checked = False
                    .chkPictureFilesize.Checked = False
                    .chkPictureWidth.Checked = False
                    .chkPictureHeight.Checked = False
                    .chkPictureType.Checked = False
                    .chkImageOrientation.Checked = False
                    .chkPictureRating.Checked = False
                    .PicSearchStarRating = ""
                    For i As Integer = 0 To .chkListDirectory1.Items.Count - 1
                        .chkListDirectory1.SetItemChecked(i, False)
                    Next
                    If Not keepKeywordText Then .cmboKeyword1.Text = ""
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drops the tags of both search pages (before a tag category is renamed, the tags no longer
    ''' match); the search of the current media is run again when its refresh flag is set.
    ''' </summary>
    Public Sub doShowAllCriteria(ByVal refreshVideos As Boolean, ByVal refreshImages As Boolean)
        g_movieSearchKeywords.Clear()
        g_pictureSearchKeywords.Clear()
        Try
            execJSScript(VideoSearch.wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = '';", False)
        Catch ex As Exception
        End Try
        If (refreshVideos And mediaType = mediaTypes.movies And bHasVideoSearchCriteria) Or
           (refreshImages And mediaType = mediaTypes.pictures And bHasPictureSearchCriteria) Then
            frmMain.performMediaSearch(True)
        End If
    End Sub

#End Region

#Region "Matching content"

    ''' <summary>
    ''' Text of a matching-content link: count items of the other media (mtype 0 videos, else
    ''' images) found for the folder shown (msgType 0) or for the search tags (1); "" when none.
    ''' maxreached: the count stopped at its limit.
    ''' </summary>
    Public Function getMatchingMediaText(ByVal mtype As Integer, ByVal msgType As Integer, ByVal count As Integer, Optional ByVal maxreached As Boolean = False) As String
        If count <= 0 Then Return ""
        Dim noun As String = If(mtype = 0, "video", "image") & If(count = 1 And Not maxreached, "", "s")
        Dim cnt As String = Format(count, "###,###,##0") & If(maxreached, "+", "")
        If msgType = 0 Then
            Return cnt & " " & noun & " in this folder"
        End If
        Return cnt & " matching " & noun
    End Function

    ''' <summary>
    ''' Condition on keyword.keytags for the search tags (the dialog's tags and the checked tag
    ''' nodes) into sQTagList, the tag names into SQLTags. anyTag joins the included tags with OR,
    ''' else AND; excluded tags (EZFP_EXCLUDE_TAG) are ANDed as NOT LIKE, exact ones match the whole
    ''' quoted tag.
    ''' </summary>
    Public Sub parseTagSQL(ByRef sQTagList As StringBuilder, ByRef SQLTags As StringBuilder, ByVal keywords As Dictionary(Of String, String), ByVal checkedtags As Microsoft.VisualBasic.Collection, ByVal anyTag As Boolean)
        Dim includes As New List(Of String)
        Dim excludes As New List(Of String)
        Dim names As New List(Of String)
        If Not IsNothing(keywords) Then
            For Each kvp As KeyValuePair(Of String, String) In keywords
                Dim tag As String = kvp.Key
                If tag.Contains(EZFP_EXCLUDE_TAG) Then
                    tag = tag.Replace(EZFP_EXCLUDE_TAG, "").Replace(EZFP_EXACT_TAG, "")
                    excludes.Add(" keytags NOT LIKE '%""" & escapeLikePattern(tag).Replace("'", "''") & """%' ESCAPE '!' ")
                ElseIf tag.Contains(EZFP_EXACT_TAG) Then
                    tag = tag.Replace(EZFP_EXACT_TAG, "")
                    includes.Add(" keytags LIKE '%""" & escapeLikePattern(tag).Replace("'", "''") & """%' ESCAPE '!' ")
                Else
                    includes.Add(" keytags LIKE '%" & escapeLikePattern(tag).Replace("'", "''") & "%' ESCAPE '!' ")
                End If
                names.Add(kvp.Value.Replace(EZFP_EXCLUDE_TAG, "").Replace(EZFP_EXACT_TAG, ""))
            Next
        End If
        If Not IsNothing(checkedtags) Then
            For Each t As Object In checkedtags
                includes.Add(" keytags LIKE '%""" & escapeLikePattern(CStr(t)).Replace("'", "''") & """%' ESCAPE '!' ")
                names.Add(CStr(t))
            Next
        End If
        sQTagList.Clear()
        If includes.Count > 0 Then sQTagList.Append("(" & String.Join(If(anyTag, " OR ", " AND "), includes) & ")")
        If excludes.Count > 0 Then
            If sQTagList.Length > 0 Then sQTagList.Append(" AND ")
            sQTagList.Append("(" & String.Join(" AND ", excludes) & ")")
        End If
        SQLTags.Clear()
        SQLTags.Append(String.Join(", ", names))
    End Sub

    ''' <summary>
    ''' Searches the current media for the id-th tag (keys sorted) of an item's tag list (media info
    ''' page, type 2 videos / 3 pictures). addToSearch keeps the tags already searched for;
    ''' otherwise the search starts anew. The page's window (wb) is closed first.
    ''' </summary>
    Public Sub quickSearchByKeyword(ByVal keywords As Dictionary(Of String, String), ByVal keywordName As String, ByVal type As Integer, ByVal id As Integer, ByVal wb As WebBrowser, ByVal addToSearch As Boolean)
        Dim keys As List(Of String) = keywords.Keys.ToList
        keys.Sort()
        If id < 0 Or id >= keys.Count Then Exit Sub
        Dim tag As String = keywords(keys(id))
        Dim searchKeywords As Dictionary(Of String, String) = If(type = mediaTypes.movie, g_movieSearchKeywords, g_pictureSearchKeywords)
        Dim kept As New Dictionary(Of String, String)(searchKeywords)
        If Not addToSearch Then kept.Clear()
        clearSearchFilters(True)
        For Each kvp In kept
            searchKeywords.Add(kvp.Key, kvp.Value)
        Next
        Dim key As String = tag.ToLower(System.Globalization.CultureInfo.InvariantCulture)
        If Not searchKeywords.ContainsKey(key) Then searchKeywords.Add(key, tag)
        If Not IsNothing(wb) AndAlso Not IsNothing(wb.FindForm) AndAlso wb.FindForm IsNot frmMain Then wb.FindForm.Close()
        frmMain.performMediaSearch(False)
    End Sub

#End Region

#Region "Filter panels"

    ''' <summary>
    ''' Entries of the Type filter (UDELIM separated; the option value is the 1-based position):
    ''' mtype 0 the video file types of the settings, 1 the image file types.
    ''' </summary>
    Public Function doBuildMediaFilterByFileType(ByVal mtype As Integer) As String
        Dim types As New List(Of String)
        Dim source As String()
        If mtype = 0 Then
            source = Split(frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace("*", "").Replace(".", "").ToLower, ";")
        Else
            source = Split(EZFP_IMAGE_FILE_TYPES.Replace("*.", "").Replace(" ", "").ToLower, ";")
        End If
        For Each t As String In source
            If t.Length > 0 AndAlso Not types.Contains(t) Then types.Add(t)
        Next
        Return String.Join(UDELIM, types)
    End Function

#End Region

#Region "Keywords"

    ''' <summary>
    ''' Fills the keyword boxes of the search dialog from the stored keywords (keyword rows of type
    ''' combokeywords; picture keywords carry a "{PIC}" prefix).
    ''' </summary>
    Public Sub loadKeywordSearch()
        Try
            VideoSearch.cmboKeyword.Items.Clear()
            VideoSearch.cmboKeyword1.Items.Clear()
            Dim kwds As List(Of String) = db.ExecuteStoreQuery(Of String)("SELECT keyword FROM keyword WHERE type = {0} ORDER BY keyword", CInt(mediaTypes.combokeywords)).ToList
            For Each k As String In kwds
                If IsNothing(k) OrElse k.Trim.Length = 0 Then Continue For
                If k.StartsWith("{PIC}") Then
                    If Not VideoSearch.cmboKeyword1.Items.Contains(k.Substring(5)) Then VideoSearch.cmboKeyword1.Items.Add(k.Substring(5))
                Else
                    If Not VideoSearch.cmboKeyword.Items.Contains(k) Then VideoSearch.cmboKeyword.Items.Add(k)
                End If
            Next
        Catch ex As Exception
        End Try
        bRebuildQuickSearchMenu = True
    End Sub

    ''' <summary>keyword rows of a query ({n} parameters); an empty list on error.</summary>
    Public Function getKeywordBySQL(ByVal sql As String, ParamArray params() As Object) As List(Of keyword)
        Try
            Return db.ExecuteStoreQuery(Of keyword)(sql, params).ToList
        Catch ex As Exception
            Return New List(Of keyword)
        End Try
    End Function

    ''' <summary>
    ''' Writes the tags of one item (a media file, folder, category, clip or tag group) as its keyword
    ''' row: keytags "tag1" "tag2"..., type as given. An empty dictionary removes the row; a
    ''' dictionary holding only an empty entry keeps a row without tags (a new tag group). The media
    ''' ID (remoteID) is the one given, the clip ID, the one of the old row or, for a video or
    ''' picture file, looked up by its path. bAddToRecent puts the tags at the top of the recent
    ''' tags; updatePageTags rebuilds the tag suggestions. True when written.
    ''' </summary>
    Public Function updateKeywordContent(ByVal keyword As String, ByVal tags As Dictionary(Of String, String), ByVal type As Integer,
                                         Optional ByVal remoteID As Integer = -1, Optional ByVal updatePageTags As Boolean = False,
                                         Optional ByVal guid As String = "", Optional ByVal clipid As Integer = -1,
                                         Optional ByVal bAddToRecent As Boolean = False) As Boolean
        If IsNothing(keyword) Then Return False
        Try
            Dim fullpath As String = ""
            Dim filename As String = keyword
            If keyword.Contains("\") Then
                fullpath = keyword.Substring(0, keyword.LastIndexOf("\") + 1)
                filename = keyword.Substring(keyword.LastIndexOf("\") + 1)
            End If

            If remoteID <= 0 And clipid > -1 Then remoteID = clipid
            If remoteID <= 0 Then
                Dim oldID As Object = getScalarBySQL("SELECT remoteID FROM keyword WHERE keyword = {0} AND type = {1}", keyword, type)
                If Not IsNothing(oldID) AndAlso Not IsDBNull(oldID) Then remoteID = CInt(oldID)
            End If
            If remoteID <= 0 And (type = mediaTypes.movie Or type = mediaTypes.picture) Then
                Dim mediaID As Object = getScalarBySQL("SELECT ID FROM " & If(type = mediaTypes.movie, "movies", "pictures") & " WHERE fullpath = {0} AND filename = {1}", fullpath, filename)
                If Not IsNothing(mediaID) AndAlso Not IsDBNull(mediaID) Then remoteID = CInt(mediaID)
            End If

            ExecSQL("DELETE keyword WHERE keyword = {0} AND type = {1}", keyword, type)
            If IsNothing(tags) OrElse tags.Count = 0 Then Return True

            Dim keytags As New StringBuilder
            For Each kvp As KeyValuePair(Of String, String) In tags
                Dim t As String = Trim(Replace(kvp.Value & "", """", ""))
                If t.Length = 0 Then Continue For
                If keytags.Length > 0 Then keytags.Append(" ")
                keytags.Append("""" & t & """")
            Next
            ExecSQL("INSERT INTO keyword (ID, keyword, type, remoteID, GUID, fullpath, filename, keytags) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7})",
                    getNextKeywordId(), keyword, type, remoteID, guid & "", fullpath, filename, keytags.ToString)

            If bAddToRecent Then
                For Each kvp As KeyValuePair(Of String, String) In tags
                    Dim t As String = Trim(kvp.Value & "")
                    If t.Length = 0 Then Continue For
                    ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1} AND value1 = {2}", "SEARCHTAGINFO", EZFP_RECENT_TAGS, t)
                    ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, {3})", getNextSearchCriteriaId(), "SEARCHTAGINFO", EZFP_RECENT_TAGS, t)
                Next
                frmMain.g_TagMenuStrip.recentTagsChanged = True
            End If
            If updatePageTags Or bAddToRecent Then bRebuildQuickSearchMenu = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Saved searches"

    ''' <summary>search_settings.searchtype of the settings of a saved search (recent searches use recent_video_search / recent_image_search).</summary>
    Private Function getSavedSearchSettingsType(ByVal marker As String) As Integer
        Return If(marker = EZFPSEARCHVIDS, CInt(mediaTypes.movie), CInt(mediaTypes.picture))
    End Function

    ''' <summary>
    ''' Next ID for searchcriteria rows or search_settings rows. A saved search's settings take the
    ''' ID of its first searchcriteria row, so both are counted from the higher of the two tables.
    ''' </summary>
    Private Function getNextSearchSettingsID() As Integer
        Try
            Dim n As Object = getScalarBySQL("SELECT max(ID) FROM search_settings")
            Dim maxSettings As Integer = If(IsNothing(n) OrElse IsDBNull(n), 0, CInt(n))
            Return Math.Max(getNextSearchCriteriaId(), maxSettings + 1)
        Catch ex As Exception
            Return getNextSearchCriteriaId()
        End Try
    End Function

    ''' <summary>
    ''' search_settings ID of a saved search (marker "{EZFPSEARCHVIDS}" or "{EZFPSEARCHPICS}"): the ID
    ''' of its first searchcriteria row when settings were stored with it, else 0.
    ''' </summary>
    Public Function getSearchSettingsID(ByVal marker As String, ByVal searchName As String) As Integer
        Try
            Dim first As Object = getScalarBySQL("SELECT min(ID) FROM searchcriteria WHERE movie = {0} AND category = {1}", marker, searchName)
            If IsNothing(first) OrElse IsDBNull(first) Then Return 0
            Dim n As Object = getScalarBySQL("SELECT count(*) FROM search_settings WHERE ID = {0} AND searchtype = {1}", CInt(first), getSavedSearchSettingsType(marker))
            If IsNothing(n) OrElse IsDBNull(n) OrElse CInt(n) = 0 Then Return 0
            Return CInt(first)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Saves the search shown (video with isVideoSearch, else picture) under a name asked for when
    ''' none is given. Row layout under the saved-search marker (see doMovieSavedSearch): the query
    ''' in chunks, "SSPARAMS", one row per parameter, then "KEYWORDS" and one row per tmp_keyword
    ''' value. The search dialog settings are stored with the ID of the first row.
    ''' </summary>
    Public Sub saveSearchCriteria(Optional ByVal searchName As String = "", Optional ByVal isVideoSearch As Boolean = True)
        Dim sqlObj As ezfpSQLObject = If(isVideoSearch, ezfpSQLObjectVideo, ezfpSQLObjectImage)
        Dim marker As String = If(isVideoSearch, EZFPSEARCHVIDS, EZFPSEARCHPICS)

        If IsNothing(sqlObj) OrElse IsNothing(sqlObj.SQL) OrElse sqlObj.SQL.Trim.Length = 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("There is no search to save.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "Save Search")
            Exit Sub
        End If

        If searchName.Trim.Length = 0 Then
            searchName = frmEZFPMessageBox.showEZFPInputBox("Enter a name for this search", "Save Search", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel)
        End If
        searchName = stripInvalidChars(searchName & "", False).Trim
        If searchName.Length = 0 Then Exit Sub

        Try
            If (From recset In db.searchcriteria Where recset.movie = marker AndAlso recset.category = searchName).Count > 0 Then
                If searchName <> EZFPLASTVIDSEARCH And searchName <> EZFPLASTPICSEARCH Then
                    If frmEZFPMessageBox.showEZFPMsgBox("Search <b>" & searchName & "</b> already exists, would you like to overwrite it?", MsgBoxStyle.Information, MsgBoxStyle.YesNo, "Save Search") <> vbYes Then
                        Exit Sub
                    End If
                End If
                ExecSQL("DELETE search_settings WHERE ID = {0}", getSearchSettingsID(marker, searchName))
                ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1}", marker, searchName)
            End If

            Dim rows As New List(Of String)
            rows.AddRange(splitStringIntoList(sqlObj.SQL, 250))
            rows.Add("SSPARAMS")
            If Not IsNothing(sqlObj.params) Then
                For Each p As Object In sqlObj.params
                    rows.Add(If(IsNothing(p), "", p.ToString))
                Next
            End If
            If Not IsNothing(sqlObj.keywords) AndAlso sqlObj.keywords.Trim.Length > 0 Then
                rows.Add("KEYWORDS")
                If sqlObj.keywords = "{HASDATA}" Then
                    rows.AddRange(db.ExecuteStoreQuery(Of String)("SELECT tmpkeyword FROM tmp_keyword").ToList)
                Else
                    For Each k As String In Split(sqlObj.keywords, ",")
                        If k.Trim.Length > 0 Then rows.Add(k.Trim)
                    Next
                End If
            End If

            Dim firstID As Integer = getNextSearchSettingsID()
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                For i As Integer = 0 To rows.Count - 1
                    execSQLOnConnection("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES (@0, @1, @2, @3)", conn, firstID + i, marker, searchName, rows(i))
                Next
            End Using

            If isVideoSearch Then
                SaveVideoSearchSettings(getSavedSearchSettingsType(marker), firstID)
            Else
                SaveImageSearchSettings(getSavedSearchSettingsType(marker), firstID)
            End If
        Catch ex As Exception
        End Try

        rebuildWebSearchMenu(False)
    End Sub

    ''' <summary>
    ''' Rebuilds the saved / recent search menu of the current media's page and the saved-search
    ''' nodes of its library tree (the recent-search nodes too with updateRecentNodes).
    ''' </summary>
    Public Sub rebuildWebSearchMenu(ByVal updateRecentNodes As Boolean)
        Try
            Dim sb As New StringBuilder
            Dim wb As WebBrowser
            If mediaType = mediaTypes.movies Then
                frmMain.buildMovieSearchMenu(sb, 0, 0, True, updateRecentNodes)
                wb = frmMain.WebBrowser1
            Else
                frmMain.buildPictureSearchMenu(sb, True, 0, 0, True, updateRecentNodes)
                wb = frmMain.WebBrowser2
            End If
            Dim ret As String = Replace(Replace(Replace(sb.ToString, "\", "\\"), "'", "\'"), """", "\""")
            execJSScript(wb, "document.getElementById('searchmenudiv').innerHTML = '" & ret & "';", False)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Search dialog settings"

    ''' <summary>
    ''' Stores the settings of the video search dialog as JSON in search_settings (searchtype given:
    ''' recent_video_search for a recent search, the saved-search type otherwise). A settingsID of 0
    ''' takes a new ID; a recent search's ID becomes g_VideoSearchSettingsID. Returns the ID.
    ''' </summary>
    Public Function SaveVideoSearchSettings(ByVal searchtype As Integer, Optional ByVal settingsID As Integer = 0) As Integer
        Try
            Dim s As New SearchSettings_Video
            With VideoSearch
                s.CmboKeyword = .cmboKeyword.Text
                s.ChkKeyFilter1 = .chkKeyFilter1.Checked
                s.ChkKeyFilter2 = .chkKeyFilter2.Checked
                s.ChkKeyFilter4 = .chkKeyFilter4.Checked
                s.ChkMovieSearchUnion = .chkMovieSearchUnion.Checked
                s.ChkBookmark = .chkBookmark.Checked
                s.ChkMovieFilesize = .chkMovieFilesize.Checked
                s.CmbMovieFilesize = .cmbMovieFilesize.Text
                s.NMovieFilesize = CInt(.nMovieFilesize.Value)
                s.ChkMovieWidth = .chkMovieWidth.Checked
                s.CmbMovieWidth = .cmbMovieWidth.Text
                s.NMovieWidth = .nMovieWidth.Text
                s.ChkMovieHeight = .chkMovieHeight.Checked
                s.CmbMovieHeight = .cmbMovieHeight.Text
                s.NMovieHeight = .nMovieHeight.Text
                s.ChkMovieKbps = .chkMovieKbps.Checked
                s.CmbMovieKBPS = .cmbMovieKBPS.Text
                s.NMovieKbps = CInt(.nMovieKbps.Value)
                s.ChkMovieLength = .chkMovieLength.Checked
                s.CmbMovieLength = .cmbMovieLength.Text
                s.NMovieLength = .nMovieLength.Value
                s.ChkMovieDate = .chkMovieDate.Checked
                s.CmbMovieDate = .cmbMovieDate.Text
                s.DtpMovieDate = .dtpMovieDate.Value
                s.ChkMovieType = .chkMovieType.Checked
                s.CmbMovieType = .cmbMovieType.Text
                s.ChkVideoOrientation = .chkVideoOrientation.Checked
                s.CmbVideoOrientation = .cmbVideoOrientation.Text
                s.ChkMovieRating = .chkMovieRating.Checked
                s.CmbVidRatingOp = .cmbVidRatingOp.Text
                s.ImgStarRating = .VidSearchStarRating
                s.RbSearchCriteria1 = .rbSearchCriteria1.Checked
                s.RbSearchCriteria2 = .rbSearchCriteria2.Checked
                s.RbSearchCriteria3 = .rbSearchCriteria3.Checked
                s.RbSearchCriteria4 = .rbSearchCriteria4.Checked
                s.G_moviesearchkeywords = JsonConvert.SerializeObject(g_movieSearchKeywords)
                s.ChkListDirectory = String.Join(UDELIM, .chkListDirectory.CheckedItems.Cast(Of Object).Select(Function(o) o.ToString))
            End With
            settingsID = writeSearchSettings(searchtype, settingsID, JsonConvert.SerializeObject(s))
            If searchtype = mediaTypes.recent_video_search Then g_VideoSearchSettingsID = settingsID
            Return settingsID
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function SaveImageSearchSettings(ByVal searchtype As Integer, Optional ByVal settingsID As Integer = 0) As Integer
        Try
            Dim s As New SearchSettings_Image
            With VideoSearch
                s.CmboKeyword1 = .cmboKeyword1.Text
                s.ChkKeyPicFilter1 = .chkKeyPicFilter1.Checked
                s.ChkKeyPicFilter2 = .chkKeyPicFilter2.Checked
                s.ChkKeyPicFilter4 = .chkKeyPicFilter4.Checked
                s.ChkPictureSearchUnion = .chkPictureSearchUnion.Checked
                s.ChkPictureFilesize = .chkPictureFilesize.Checked
                s.CmbPictureFilesize = .cmbPictureFilesize.Text
                s.NPictureFilesize = CInt(.nPictureFilesize.Value)
                s.ChkPictureWidth = .chkPictureWidth.Checked
                s.CmbPictureWidth = .cmbPictureWidth.Text
                s.NPictureWidth = .nPictureWidth.Text
                s.ChkPictureHeight = .chkPictureHeight.Checked
                s.CmbPictureHeight = .cmbPictureHeight.Text
                s.NPictureHeight = .nPictureHeight.Text
                s.ChkPictureDate = .chkPictureDate.Checked
                s.CmbPictureDate = .cmbPictureDate.Text
                s.DtpPictureDate = .dtpPictureDate.Value
                s.ChkPictureType = .chkPictureType.Checked
                s.CmbPictureType = .cmbPictureType.Text
                s.ChkImageOrientation = .chkImageOrientation.Checked
                s.CmbImageOrientation = .cmbImageOrientation.Text
                s.ChkPictureRating = .chkPictureRating.Checked
                s.CmbPicRatingOp = .cmbPicRatingOp.Text
                s.ImgStarRating = .PicSearchStarRating
                s.RbSearchPicCriteria1 = .rbSearchPicCriteria1.Checked
                s.RbSearchPicCriteria2 = .rbSearchPicCriteria2.Checked
                s.RbSearchPicCriteria3 = .rbSearchPicCriteria3.Checked
                s.RbSearchPicCriteria4 = .rbSearchPicCriteria4.Checked
                s.G_pictureSearchKeywords = JsonConvert.SerializeObject(g_pictureSearchKeywords)
                s.ChkListDirectory1 = String.Join(UDELIM, .chkListDirectory1.CheckedItems.Cast(Of Object).Select(Function(o) o.ToString))
            End With
            settingsID = writeSearchSettings(searchtype, settingsID, JsonConvert.SerializeObject(s))
            If searchtype = mediaTypes.recent_image_search Then g_ImageSearchSettingsID = settingsID
            Return settingsID
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function writeSearchSettings(ByVal searchtype As Integer, ByVal settingsID As Integer, ByVal settings As String) As Integer
        If settingsID <= 0 Then settingsID = getNextSearchSettingsID()
        ExecSQL("DELETE search_settings WHERE ID = {0}", settingsID)
        ExecSQL("INSERT INTO search_settings (ID, searchtype, settings) VALUES ({0}, {1}, {2})", settingsID, searchtype, settings)
        Return settingsID
    End Function

    Private Function readSearchSettings(ByVal settingsID As Integer) As String
        Dim o As Object = getScalarBySQL("SELECT settings FROM search_settings WHERE ID = {0}", settingsID)
        If IsNothing(o) OrElse IsDBNull(o) Then Return ""
        Return CStr(o)
    End Function

    ''' <summary>
    ''' Puts stored search settings back into the video search dialog (saved or recent search
    ''' replayed), tags included.
    ''' </summary>
    Public Sub PopulateVideoSaveSearchSettings(ByVal settingsID As Integer)
        Try
            Dim json As String = readSearchSettings(settingsID)
            If json.Length = 0 Then Exit Sub
            Dim s As SearchSettings_Video = JsonConvert.DeserializeObject(Of SearchSettings_Video)(json)
            With VideoSearch
                .cmboKeyword.Text = s.CmboKeyword & ""
                .chkKeyFilter1.Checked = s.ChkKeyFilter1
                .chkKeyFilter2.Checked = s.ChkKeyFilter2
                .chkKeyFilter4.Checked = s.ChkKeyFilter4
                .chkMovieSearchUnion.Checked = s.ChkMovieSearchUnion
                .chkBookmark.Checked = s.ChkBookmark
                .chkMovieFilesize.Checked = s.ChkMovieFilesize
                .cmbMovieFilesize.Text = s.CmbMovieFilesize & ""
                .nMovieFilesize.Value = Math.Max(.nMovieFilesize.Minimum, Math.Min(.nMovieFilesize.Maximum, s.NMovieFilesize))
                .chkMovieWidth.Checked = s.ChkMovieWidth
                .cmbMovieWidth.Text = s.CmbMovieWidth & ""
                .nMovieWidth.Text = s.NMovieWidth & ""
                .chkMovieHeight.Checked = s.ChkMovieHeight
                .cmbMovieHeight.Text = s.CmbMovieHeight & ""
                .nMovieHeight.Text = s.NMovieHeight & ""
                .chkMovieKbps.Checked = s.ChkMovieKbps
                .cmbMovieKBPS.Text = s.CmbMovieKBPS & ""
                .nMovieKbps.Value = Math.Max(.nMovieKbps.Minimum, Math.Min(.nMovieKbps.Maximum, s.NMovieKbps))
                .chkMovieLength.Checked = s.ChkMovieLength
                .cmbMovieLength.Text = s.CmbMovieLength & ""
                If s.NMovieLength > Date.MinValue Then .nMovieLength.Value = s.NMovieLength
                .chkMovieDate.Checked = s.ChkMovieDate
                .cmbMovieDate.Text = s.CmbMovieDate & ""
                If s.DtpMovieDate > Date.MinValue Then .dtpMovieDate.Value = s.DtpMovieDate
                .chkMovieType.Checked = s.ChkMovieType
                .cmbMovieType.Text = s.CmbMovieType & ""
                .chkVideoOrientation.Checked = s.ChkVideoOrientation
                .cmbVideoOrientation.Text = s.CmbVideoOrientation & ""
                .chkMovieRating.Checked = s.ChkMovieRating
                .cmbVidRatingOp.Text = s.CmbVidRatingOp & ""
                .VidSearchStarRating = s.ImgStarRating & ""
                .rbSearchCriteria1.Checked = s.RbSearchCriteria1
                .rbSearchCriteria2.Checked = s.RbSearchCriteria2
                .rbSearchCriteria3.Checked = s.RbSearchCriteria3
                .rbSearchCriteria4.Checked = s.RbSearchCriteria4
                Dim dirs As List(Of String) = Split(s.ChkListDirectory & "", UDELIM).ToList
                For i As Integer = 0 To .chkListDirectory.Items.Count - 1
                    .chkListDirectory.SetItemChecked(i, dirs.Contains(.chkListDirectory.Items(i).ToString))
                Next
            End With
            g_movieSearchKeywords.Clear()
            If Not String.IsNullOrEmpty(s.G_moviesearchkeywords) Then
                For Each kvp In JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(s.G_moviesearchkeywords)
                    g_movieSearchKeywords.Add(kvp.Key, kvp.Value)
                Next
            End If
            g_VideoSearchSettingsID = settingsID
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PopulateImageSaveSearchSettings(ByVal settingsID As Integer)
        Try
            Dim json As String = readSearchSettings(settingsID)
            If json.Length = 0 Then Exit Sub
            Dim s As SearchSettings_Image = JsonConvert.DeserializeObject(Of SearchSettings_Image)(json)
            With VideoSearch
                .cmboKeyword1.Text = s.CmboKeyword1 & ""
                .chkKeyPicFilter1.Checked = s.ChkKeyPicFilter1
                .chkKeyPicFilter2.Checked = s.ChkKeyPicFilter2
                .chkKeyPicFilter4.Checked = s.ChkKeyPicFilter4
                .chkPictureSearchUnion.Checked = s.ChkPictureSearchUnion
                .chkPictureFilesize.Checked = s.ChkPictureFilesize
                .cmbPictureFilesize.Text = s.CmbPictureFilesize & ""
                .nPictureFilesize.Value = Math.Max(.nPictureFilesize.Minimum, Math.Min(.nPictureFilesize.Maximum, s.NPictureFilesize))
                .chkPictureWidth.Checked = s.ChkPictureWidth
                .cmbPictureWidth.Text = s.CmbPictureWidth & ""
                .nPictureWidth.Text = s.NPictureWidth & ""
                .chkPictureHeight.Checked = s.ChkPictureHeight
                .cmbPictureHeight.Text = s.CmbPictureHeight & ""
                .nPictureHeight.Text = s.NPictureHeight & ""
                .chkPictureDate.Checked = s.ChkPictureDate
                .cmbPictureDate.Text = s.CmbPictureDate & ""
                If s.DtpPictureDate > Date.MinValue Then .dtpPictureDate.Value = s.DtpPictureDate
                .chkPictureType.Checked = s.ChkPictureType
                .cmbPictureType.Text = s.CmbPictureType & ""
                .chkImageOrientation.Checked = s.ChkImageOrientation
                .cmbImageOrientation.Text = s.CmbImageOrientation & ""
                .chkPictureRating.Checked = s.ChkPictureRating
                .cmbPicRatingOp.Text = s.CmbPicRatingOp & ""
                .PicSearchStarRating = s.ImgStarRating & ""
                .rbSearchPicCriteria1.Checked = s.RbSearchPicCriteria1
                .rbSearchPicCriteria2.Checked = s.RbSearchPicCriteria2
                .rbSearchPicCriteria3.Checked = s.RbSearchPicCriteria3
                .rbSearchPicCriteria4.Checked = s.RbSearchPicCriteria4
                Dim dirs As List(Of String) = Split(s.ChkListDirectory1 & "", UDELIM).ToList
                For i As Integer = 0 To .chkListDirectory1.Items.Count - 1
                    .chkListDirectory1.SetItemChecked(i, dirs.Contains(.chkListDirectory1.Items(i).ToString))
                Next
            End With
            g_pictureSearchKeywords.Clear()
            If Not String.IsNullOrEmpty(s.G_pictureSearchKeywords) Then
                For Each kvp In JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(s.G_pictureSearchKeywords)
                    g_pictureSearchKeywords.Add(kvp.Key, kvp.Value)
                Next
            End If
            g_ImageSearchSettingsID = settingsID
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Recent searches"

    ''' <summary>
    ''' Name of the search shown, for the recent-search menus: the keyword text, the tags and the
    ''' checked folders, one per line ("&lt;br&gt;"), or the saved-search name.
    ''' </summary>
    Private Function getSearchDescription(ByVal isVideo As Boolean) As String
        Dim parts As New List(Of String)
        Dim saved As String = If(isVideo, g_MovieSavedSearch, g_PictureSavedSearch)
        If saved.Length > 0 Then
            parts.Add(If(saved = EZFPLASTVIDSEARCH Or saved = EZFPLASTPICSEARCH, "Last Search", saved))
        Else
            Dim kw As String = If(isVideo, VideoSearch.cmboKeyword.Text, VideoSearch.cmboKeyword1.Text)
            If kw.Trim.Length > 0 Then parts.Add(kw.Trim)
            Dim tags As New List(Of String)
            For Each kvp In If(isVideo, g_movieSearchKeywords, g_pictureSearchKeywords)
                tags.Add(If(kvp.Value.Contains(EZFP_EXCLUDE_TAG), "-", "") & kvp.Value.Replace(EZFP_EXCLUDE_TAG, "").Replace(EZFP_EXACT_TAG, ""))
            Next
            For Each t As Object In If(isVideo, vidcheckedtags, piccheckedtags)
                tags.Add(stripDescriptors(CStr(t)))
            Next
            If tags.Count > 0 Then parts.Add(String.Join(", ", tags))
            Dim folders As New List(Of String)
            For Each f As Object In If(isVideo, vidcheckedfolders, piccheckedfolders)
                folders.Add(stripDescriptors(Split(CStr(f), UDELIM)(0)))
            Next
            If folders.Count > 0 Then parts.Add(String.Join(", ", folders))
            If isVideo And g_MovieCategorySearch.Length > 0 Then parts.Add(g_MovieCategorySearch)
        End If
        If parts.Count = 0 Then parts.Add("Search Results")
        Return String.Join("<br>", parts)
    End Function

    ''' <summary>
    ''' Puts a search at the top of the recent video searches (an entry with the same query is
    ''' replaced) and rebuilds the menus. The list keeps at most g_NavigationHistoryStore entries.
    ''' </summary>
    Public Sub addRecentVideoSearch(ByVal h As VideoHistoryObj)
        For Each kvp In ezfp_VideoSearchHistoryCollection.ToList
            If String.Equals(kvp.Value.sql, h.sql, StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(kvp.Value.tmpParams & "", h.tmpParams & "") AndAlso
               String.Join(UDELIM, If(kvp.Value.parameters, {})) = String.Join(UDELIM, If(h.parameters, {})) Then
                removeSearchHistoryItem(ezfp_VideoSearchHistoryCollection, kvp.Key)
            End If
        Next
        ezfp_VideoSearchHistoryCollection.Add(ezfp_VideoSearchHistoryCollection.Count, h)
        trimHistory(ezfp_VideoSearchHistoryCollection)
        rebuildWebSearchMenu(True)
    End Sub

    Public Sub addRecentImageSearch(ByVal h As ImageHistoryObj)
        For Each kvp In ezfp_ImageSearchHistoryCollection.ToList
            If String.Equals(kvp.Value.sql, h.sql, StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(kvp.Value.tmpParams & "", h.tmpParams & "") AndAlso
               String.Join(UDELIM, If(kvp.Value.parameters, {})) = String.Join(UDELIM, If(h.parameters, {})) Then
                removeSearchHistoryItem(ezfp_ImageSearchHistoryCollection, kvp.Key)
            End If
        Next
        h.name = getSearchDescription(False)
        h.SearchSettingsID = g_ImageSearchSettingsID
        ezfp_ImageSearchHistoryCollection.Add(ezfp_ImageSearchHistoryCollection.Count, h)
        trimHistory(ezfp_ImageSearchHistoryCollection)
        rebuildWebSearchMenu(True)
    End Sub

    ''' <summary>Removes an entry and numbers the rest 0..Count-1 again, in order.</summary>
    Private Sub removeSearchHistoryItem(Of T)(ByRef history As Dictionary(Of Integer, T), ByVal position As Integer)
        If Not history.ContainsKey(position) Then Exit Sub
        Dim kept As List(Of T) = history.Where(Function(kvp) kvp.Key <> position).OrderBy(Function(kvp) kvp.Key).Select(Function(kvp) kvp.Value).ToList
        history.Clear()
        For i As Integer = 0 To kept.Count - 1
            history.Add(i, kept(i))
        Next
    End Sub

    ''' <summary>Makes the recent search at position the newest one (listed first).</summary>
    Public Sub moveVideoSearchHistoryItemToTop(ByVal position As Integer)
        If Not ezfp_VideoSearchHistoryCollection.ContainsKey(position) Then Exit Sub
        Dim h As VideoHistoryObj = ezfp_VideoSearchHistoryCollection(position)
        removeSearchHistoryItem(ezfp_VideoSearchHistoryCollection, position)
        ezfp_VideoSearchHistoryCollection.Add(ezfp_VideoSearchHistoryCollection.Count, h)
        rebuildWebSearchMenu(True)
    End Sub

    Public Sub moveImageSearchHistoryItemToTop(ByVal position As Integer)
        If Not ezfp_ImageSearchHistoryCollection.ContainsKey(position) Then Exit Sub
        Dim h As ImageHistoryObj = ezfp_ImageSearchHistoryCollection(position)
        removeSearchHistoryItem(ezfp_ImageSearchHistoryCollection, position)
        ezfp_ImageSearchHistoryCollection.Add(ezfp_ImageSearchHistoryCollection.Count, h)
        rebuildWebSearchMenu(True)
    End Sub

    ''' <summary>
    ''' After a video search has been loaded (search, saved search, replayed search): unless it is a
    ''' history replay, a search (bAddToSearchHistory or search criteria set) becomes a video history
    ''' entry (the newest one is updated when it holds the same query) and a recent search, with its
    ''' query (ezfpSQLObjectVideo) and dialog settings.
    ''' </summary>
    Public Sub doVideoSearchPostEvent()
        Try
            If (bAddToSearchHistory Or bHasVideoSearchCriteria) AndAlso Not gIsNavigationHistoryEvent AndAlso Not gIsNavigationRecentSearchEvent Then
                Dim isSaved As Boolean = g_MovieSavedSearch.Length > 0
                Dim h As VideoHistoryObj = newVideoHistoryObj(If(isSaved, videoHistoryType.SAVEDSEARCH, videoHistoryType.VIDEOS), getSearchDescription(True), 1)
                h.sql = ezfpSQLObjectVideo.SQL & ""
                h.tmpParams = ezfpSQLObjectVideo.keywords & ""
                Dim params As New List(Of String)
                If Not IsNothing(ezfpSQLObjectVideo.params) Then
                    For Each p As Object In ezfpSQLObjectVideo.params
                        params.Add(If(IsNothing(p), "", p.ToString))
                    Next
                End If
                If params.Count = 0 Then params.Add("")
                h.parameters = params.ToArray
                h.bHasVideoSearchCriteria = True
                h.videoFiltered = True
                h.videoDisplayType = 1
                h.SearchSettingsID = g_VideoSearchSettingsID
                Dim sameQuery As Boolean = ezfp_VideoHistoryCollection.Count > 0 AndAlso
                    String.Equals(ezfp_VideoHistoryCollection(ezfp_VideoHistoryCollection.Count - 1).sql, h.sql, StringComparison.OrdinalIgnoreCase)
                addVideoNavObjToCollection(h, Not sameQuery)
                addRecentVideoSearch(h)
            End If
        Catch ex As Exception
        End Try
        bAddToSearchHistory = False
    End Sub

#End Region

#Region "Inaccessible videos"

    ''' <summary>
    ''' Lists the videos whose files are missing: their IDs go to tmp_keyword and the video page is
    ''' built from the join (no duplicate / folder pages in between).
    ''' </summary>
    Public Sub powerSearchShowOrphans()
        Dim ids As New List(Of String)
        showCursor(1)
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT ID, fullpath, filename FROM movies", conn)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            If Not IO.File.Exists(rdr("fullpath").ToString & rdr("filename").ToString) Then ids.Add(rdr("ID").ToString)
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try

        clearSearchFilters(True, False, False, False, True, False)
        bFindVidInaccessible = True
        bHasVideoSearchCriteria = True
        If ids.Count > 0 Then
            hasKeywordData(String.Join(",", ids), False, mediaTypes.movie)
            tblMovies = getVideosBySQLMain("SELECT movies.* FROM movies INNER JOIN tmp_keyword t1 ON movies.id = t1.tmpkeyword" & getVideoSortParams())
        Else
            tblMovies = New List(Of movies)
        End If
        gVideoFiltered = True
        loadMovies()
        tblMovies = Nothing
        showCursor(0)
        frmMain.doGenerateVideoPage("", 1)
    End Sub

#End Region

End Module
