' Turns the settings of the search dialog into SQL text held in form-level fields, then refreshes
' the video or image results from them. performMediaSearch reads the keyword box and stores new
' keywords. It then builds a keyword join clause, a category and folder filter and a collection of
' per-category pieces, and records whether any criterion is active. The refresh and page routines
' it calls at the end read those fields, so the fields must be filled first. doToggleSearchCancel
' swaps two page elements in an embedded browser, and directoryHasImages probes a folder for a
' picture that passes the image filter.
Imports MadMilkman.Ini
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Data.SqlServerCe
Imports MyMediaViewer.ImageResizer
Imports System.Web
Imports System.ComponentModel
Imports AxWMPLib
Imports Newtonsoft.Json
Imports System.Text
Imports System.Security.Permissions
Imports MyMediaViewer.MyMedia

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Reset to False at the start of each search in performMediaSearch.
    ''' </summary>
    Dim bNoSearchPrompt As Boolean

    ''' <summary>
    ''' Runs one search for the current media type: videos go through case 0 and images through case
    ''' 1. Status text, dialog title and cursor switch to a busy state first and are restored at the
    ''' end. DoEvents lets the window repaint before the work starts. Passing bypassBackgroundCheck
    ''' as True skips starting the background tag count.
    ''' </summary>
    Public Sub performMediaSearch(Optional ByVal bypassBackgroundCheck As Boolean = False)
        Dim searchterm As New System.Text.StringBuilder
        g_IsQuickSearch = False
        bNoSearchPrompt = False
        ' These record which keyword columns have already been added, so the next column is
        ' preceded by " OR ". Both media branches share them.
        Dim bChkKeyFilter1 As Boolean = False
        Dim bChkKeyFilter4 As Boolean = False

        LogIt("perform Media Search", False, False)

        displayStatus("Searching...", False, -1, False)
        Dim bIsSearching As Boolean = False
        showCursor(1)
        VideoSearch.Text = "Searching..."
        DoEvents(False)

        ' Videos and images keep separate keyword combo boxes. The text is trimmed before use, so
        ' input made only of spaces counts as no keyword.
        Dim cmboKeywords As ComboBox
        If mediaType = mediaTypes.movies Then
            cmboKeywords = VideoSearch.cmboKeyword
        Else
            cmboKeywords = VideoSearch.cmboKeyword1
        End If

        Dim sInputKeyword As String = Trim(cmboKeywords.Text)

        doHideTagImage()


        'add search keyword to the list
        If sInputKeyword <> "" Then
            ' A keyword carrying the [EZFPFILENAME] marker has the marker stripped and is never
            ' stored in the history. Any other new keyword of at most 250 characters is added to
            ' the combo box and saved as a keyword record. Picture keywords get a "{PIC}" prefix
            ' so both media types can share one table. An error while adding or saving is caught,
            ' and the search carries on.
            If sInputKeyword.Contains("[EZFPFILENAME]") Then
                sInputKeyword = sInputKeyword.Replace("[EZFPFILENAME]", "")
            ElseIf cmboKeywords.Items.Contains(sInputKeyword) = False Then
                If sInputKeyword.Length <= 250 Then
                    Try
                        cmboKeywords.Items.Add(sInputKeyword)
                        Dim kwdd As keyword = keyword.Createkeyword(getNextKeywordId(), IIf(mediaType = mediaTypes.movies, sInputKeyword, "{PIC}" + sInputKeyword))
                        kwdd.type = 1

                        db.keyword.AddObject(kwdd)
                        db.SaveChanges()
                        bRebuildQuickSearchMenu = True
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If

        ' Each excluded term becomes a " {EZFPCOLUMNPARAM} NOT LIKE '...' " clause, and the
        ' clauses are joined with AND. The placeholder stays in the text here, and the string goes
        ' to doParseJoinQuery together with a column name. Two excluded terms give "
        ' {EZFPCOLUMNPARAM} NOT LIKE 'x'  AND  {EZFPCOLUMNPARAM} NOT LIKE 'y' ", where x and y are
        ' the formatSearchTerm results. With no excluded terms the string stays empty.
        Dim notKeywords As Dictionary(Of String, String) = splitNOTKeywords(sInputKeyword)
        Dim sNOTKeywordSQL As String = ""
        If notKeywords.Count > 0 Then
            For Each notkeyword As KeyValuePair(Of String, String) In notKeywords
                Dim mkeyword As String = formatSearchTerm(notkeyword.Value)
                If sNOTKeywordSQL.Length > 0 Then
                    sNOTKeywordSQL += " AND "
                End If

                sNOTKeywordSQL += " {EZFPCOLUMNPARAM} NOT LIKE '" + mkeyword + "' "
            Next
        End If


        ' The dialog is closed before the search runs, but its controls are still read below.
        If VideoSearch.Visible = True Then
            VideoSearch.Close()
        End If


        Select Case mediaType
            ' Video search clears the previous filters, category search, cached navigation data
            ' and join text before building new ones, so nothing from an earlier search carries
            ' over.
            Case Is = 0
                gVideoSearchAdditionalParams = ""
                vidsearchcategories.Clear()
                g_MovieCategorySearch = ""
                switchToAllMovies()
                doCancelContentAsyncProcess()

                vidkeywordSearchJoin = ""
                videoSearchSQL = ""
                doClearNavigationVideoDataCache(False)
                doClearVideoFilters(0)

                ' When keyword data is present, the join becomes " WHERE  (" plus one part per
                ' chosen column, ending in ") AND " for a following condition. The filename column
                ' is used when its box is ticked or when none of the three column boxes is, so an
                ' unticked dialog still searches file names. Columns are added in the order
                ' filename, title, full path, and each after the first is prefixed by " OR ". With
                ' only title and full path ticked, the text is " WHERE  (" + title part + " OR " +
                ' full path part + ") AND ".
                If hasKeywordData(sInputKeyword, True, 0) Then
                    bIsSearching = True
                    Dim bHasWildCard As Boolean = doesKeywordSearchHaveWildCards()
                    vidkeywordSearchJoin += " WHERE "
                    vidkeywordSearchJoin += " ("


                    If VideoSearch.chkKeyFilter1.Checked _
                        Or (VideoSearch.chkKeyFilter1.Checked = False _
                            And VideoSearch.chkKeyFilter2.Checked = False _
                            And VideoSearch.chkKeyFilter4.Checked = False) Then
                        bChkKeyFilter1 = True
                        doParseJoinQuery(vidkeywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "movies.filename")
                    End If

                    If VideoSearch.chkKeyFilter4.Checked Then
                        bChkKeyFilter4 = True
                        If bChkKeyFilter1 = True Then
                            vidkeywordSearchJoin += " OR "
                        End If
                        doParseJoinQuery(vidkeywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "movies.title")
                    End If


                    If VideoSearch.chkKeyFilter2.Checked Then
                        If bChkKeyFilter1 = True Or bChkKeyFilter4 = True Then
                            vidkeywordSearchJoin += " OR "
                        End If
                        doParseJoinQuery(vidkeywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "movies.fullpath")
                    End If
                    vidkeywordSearchJoin += ")"
                    vidkeywordSearchJoin += " AND "
                End If

                ' A video id of -1 means no id search; any other value counts as an active
                ' criterion. Remembered keywords and checked tags below count the same way.
                If g_SearchVideoByID > -1 Then
                    bIsSearching = True
                End If


                If g_movieSearchKeywords.Count > 0 Then
                    bIsSearching = True
                End If

                If vidcheckedtags.Count > 0 Then
                    bIsSearching = True
                End If


                'fetch selected search criteria
                If VideoSearch.rbSearchCriteria1.Checked Then
                    g_searchFlagOption = 1
                End If
                ' These checks run in order 1 to 4, so a later checked option overrides an earlier
                ' one. If none is checked, g_searchFlagOption keeps the value from the previous
                ' search.
                If VideoSearch.rbSearchCriteria2.Checked Then
                    g_searchFlagOption = 2
                End If
                If VideoSearch.rbSearchCriteria3.Checked Then
                    g_searchFlagOption = 3
                End If
                If VideoSearch.rbSearchCriteria4.Checked Then
                    g_searchFlagOption = 4
                End If

                'determine path search SQL queries
                filterVideosByCategoryAndPath = ""

                ' Groups the checked folder entries by category name. Each entry is a
                ' UDELIM-separated string. When its first part holds the EZFP_CATEGORY marker, it
                ' selects a whole category (type 1). Otherwise its parts are the path, the
                ' category name and a "True"/"False" flag for matching sub-folders (type 2).
                Dim folderSearch As New Dictionary(Of String, folderNodeSearchObj)

                Dim categorySearch As New Microsoft.VisualBasic.Collection
                Dim sCurrentFolderTemp As String = ""
                filterVideosByCategoryAndPathUnion = New Microsoft.VisualBasic.Collection
                Dim currentpathfiltertoArr As String = ""

                If vidcheckedfolders.Count Then

                    For Each Item As Object In vidcheckedfolders


                        Dim sFolderParts() As String = Split(Item.ToString(), UDELIM)
                        ' A whole-category entry replaces any path entries already gathered for
                        ' that category. A later path entry for it is skipped, because only type 2
                        ' nodes are extended. The category selection therefore wins in either
                        ' order.
                        If sFolderParts(0).Contains(EZFP_CATEGORY) Then
                            sCurrentFolderTemp = sFolderParts(0).Replace(EZFP_CATEGORY, "")
                            If folderSearch.ContainsKey(sCurrentFolderTemp) Then
                                folderSearch.Remove(sCurrentFolderTemp)
                            End If

                            Dim nodeSearch As New folderNodeSearchObj
                            nodeSearch.type = 1
                            nodeSearch.node = sCurrentFolderTemp

                            folderSearch.Add(sCurrentFolderTemp, nodeSearch)

                        Else
                            sCurrentFolderTemp = sFolderParts(1).Replace(EZFP_CATEGORY, "")
                            Dim nodeSearch As New folderNodeSearchObj
                            If folderSearch.ContainsKey(sCurrentFolderTemp) Then
                                nodeSearch = folderSearch(sCurrentFolderTemp)
                                If nodeSearch.type = 2 Then
                                    ' Paths under one category are chained with a doubled UDELIM,
                                    ' and each is stored as path, UDELIM, sub-folder flag. For two
                                    ' paths the node is p1 UDELIM "True" UDELIM UDELIM p2 UDELIM
                                    ' "False".
                                    nodeSearch.node &= UDELIM + UDELIM + addSlash(sFolderParts(0)) + UDELIM + sFolderParts(2)
                                    folderSearch(sCurrentFolderTemp) = nodeSearch
                                End If
                            Else
                                nodeSearch.type = 2
                                nodeSearch.node = addSlash(sFolderParts(0)) + UDELIM + sFolderParts(2)
                                folderSearch.Add(sCurrentFolderTemp, nodeSearch)
                            End If

                        End If

                    Next

                    ' Each category becomes one fragment. The fragments are joined with " OR ",
                    ' and each is also added on its own to filterVideosByCategoryAndPathUnion. A
                    ' path node gives " (categoryid = N AND " plus its path tests and ") ". The
                    ' category test is left out when the name is blank or getCategoryIdByName
                    ' returns -1. A whole category gives "categoryid = N". Example: category id 5
                    ' with a recursive path p1 and a plain path p2 gives " (categoryid = 5 AND
                    ' ((fullpath like 'p1%' OR fullpath like 'native p1%') OR fullpath = 'p2')) ".
                    For Each Item As KeyValuePair(Of String, folderNodeSearchObj) In folderSearch
                        Dim nodeSearch As folderNodeSearchObj = Item.Value
                        If filterVideosByCategoryAndPath.Length > 0 Then
                            filterVideosByCategoryAndPath += " OR "
                        End If
                        currentpathfiltertoArr = ""
                        Select Case nodeSearch.type
                            Case Is = 2
                                Dim folderpaths() As String = Split(nodeSearch.node, UDELIM + UDELIM)
                                Dim categoryid As Integer = -1
                                currentpathfiltertoArr += " ("
                                If Item.Key.Trim.Length > 0 Then
                                    categoryid = getCategoryIdByName(Item.Key, 0)
                                End If
                                If categoryid <> -1 Then
                                    currentpathfiltertoArr += "categoryid = " & categoryid & " AND "
                                End If

                                Dim currentpathsubfilter As String = ""
                                ' The inner parentheses are added only for two or more paths, so a
                                ' single path test sits directly inside the outer pair.
                                If folderpaths.Length > 1 Then
                                    currentpathsubfilter += "("
                                End If
                                For i As Integer = 0 To folderpaths.Length - 1
                                    Dim pathArray() As String = Split(folderpaths(i), UDELIM)
                                    If i > 0 Then
                                        currentpathsubfilter += " OR "
                                    End If
                                    If pathArray(1) = "True" Then
                                        ' Single quotes are doubled so a path containing an
                                        ' apostrophe stays inside the SQL string literal. The native form also
                                        ' matches sub-folders on Linux, stored as "/a/b/c\" under "/a/b\".
                                        currentpathsubfilter += "(fullpath like '" + pathArray(0).Replace("'", "''") + "%' OR fullpath like '" + getNativePath(pathArray(0)).Replace("'", "''") + "%')"
                                    Else
                                        ' Without the sub-folder flag, the stored path must match
                                        ' exactly.
                                        currentpathsubfilter += "fullpath = '" + pathArray(0).Replace("'", "''") + "'"
                                    End If
                                Next
                                If folderpaths.Length > 1 Then
                                    currentpathsubfilter += ")"
                                End If
                                currentpathfiltertoArr = currentpathfiltertoArr + currentpathsubfilter + ") "

                            Case Is = 1
                                currentpathfiltertoArr += "categoryid = " & getCategoryIdByName(nodeSearch.node, 0)
                        End Select
                        filterVideosByCategoryAndPath += currentpathfiltertoArr

                        filterVideosByCategoryAndPathUnion.Add(currentpathfiltertoArr, vbNullString, vbNullString, vbNullString)
                    Next
                Else
                    ' With no checked folder entries, each ticked directory in the dialog list
                    ' becomes a fullpath prefix match instead. Its quotes are doubled, and the
                    ' trailing % includes every file beneath it.
                    For i As Integer = 0 To VideoSearch.chkListDirectory.Items.Count - 1
                        If VideoSearch.chkListDirectory.GetItemChecked(i) Then
                            If filterVideosByCategoryAndPath.Length > 0 Then
                                filterVideosByCategoryAndPath += " OR "
                            End If
                            currentpathfiltertoArr = "fullpath like '" & VideoSearch.chkListDirectory.Items(i).ToString().Replace("'", "''") & "%'"
                            filterVideosByCategoryAndPath += currentpathfiltertoArr
                            filterVideosByCategoryAndPathUnion.Add(currentpathfiltertoArr, vbNullString, vbNullString, vbNullString)
                        End If
                    Next
                End If
                folderSearch.Clear()
                categorySearch.Clear()

                ' Wrapping the OR list in parentheses and appending " AND " keeps its ORs from
                ' binding with the conditions it is later joined to.
                If filterVideosByCategoryAndPath.Length > 0 Then
                    filterVideosByCategoryAndPath = " (" + filterVideosByCategoryAndPath + ") AND "
                    bIsSearching = True
                End If


                If VideoSearch.chkBookmark.Checked Then
                    bIsSearching = True
                End If

                If VideoSearch.rbSearchCriteria4.Checked Then
                    bIsSearching = True
                End If


                If VideoSearch.chkVideoOrientation.Checked _
                    Or VideoSearch.chkMovieDate.Checked _
                    Or VideoSearch.chkMovieFilesize.Checked _
                    Or VideoSearch.chkMovieHeight.Checked _
                    Or VideoSearch.chkMovieKbps.Checked _
                    Or VideoSearch.chkMovieLength.Checked _
                    Or VideoSearch.chkMovieRating.Checked _
                    Or VideoSearch.chkMovieType.Checked _
                    Or VideoSearch.chkMovieWidth.Checked Then

                    bIsSearching = True
                End If

                ' True when any keyword, id, remembered keyword, tag, folder, bookmark, option 4
                ' or property filter was found above.
                bHasVideoSearchCriteria = bIsSearching

                ' A page value of 3 is set back to 2 before the recordset is refreshed and the
                ' page rebuilt.
                If iVideoPage = 3 Then
                    iVideoPage = 2
                End If

                'refresh video collection
                refreshVideoRecordset(False, True)
                ' The page is remade only after the recordset refresh, so it shows the new
                ' results.
                remakeVideoPage(False, False)

            Case Is = 1
                ' Image search follows the video branch with picture columns and controls. It also
                ' resets the saved search, the quick filter and the duplicate-finding mode.
                gImageSearchAdditionalParams = ""
                doClearNavigationImageDataCache(False)
                doClearImageFilters(0, True)
                doCancelContentAsyncProcess()
                g_PictureSavedSearch = ""
                g_QuickImagefilter = ""
                bFindImgDuplicates = False

                keywordSearchJoin = ""
                ' Same column rules as the video join: filename when ticked or by default, then
                ' title, then full path. The parts are joined by " OR " and closed with ") AND ".
                If hasKeywordData(sInputKeyword, True, 1) Then
                    bIsSearching = True
                    Dim bHasWildCard As Boolean = doesKeywordSearchHaveWildCards()
                    keywordSearchJoin += " WHERE "
                    keywordSearchJoin += " ("


                    If VideoSearch.chkKeyPicFilter1.Checked _
                        Or (VideoSearch.chkKeyPicFilter1.Checked = False _
                            And VideoSearch.chkKeyPicFilter2.Checked = False _
                            And VideoSearch.chkKeyPicFilter4.Checked = False) Then
                        bChkKeyFilter1 = True
                        doParseJoinQuery(keywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "pictures.filename")
                    End If

                    If VideoSearch.chkKeyPicFilter4.Checked Then
                        bChkKeyFilter4 = True
                        If bChkKeyFilter1 = True Then
                            keywordSearchJoin += " OR "
                        End If
                        doParseJoinQuery(keywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "pictures.title")
                    End If


                    If VideoSearch.chkKeyPicFilter2.Checked Then
                        If bChkKeyFilter1 = True Or bChkKeyFilter4 = True Then
                            keywordSearchJoin += " OR "
                        End If
                        doParseJoinQuery(keywordSearchJoin, sNOTKeywordSQL, bHasWildCard, "pictures.fullpath")
                    End If
                    keywordSearchJoin += ")"
                    keywordSearchJoin += " AND "
                End If

                If g_pictureSearchKeywords.Count > 0 Then
                    bIsSearching = True
                End If


                If piccheckedtags.Count > 0 Then
                    bIsSearching = True
                End If


                'determine path search SQL queries
                filterImagesByCategoryAndPath = ""


                Dim folderSearch As New Dictionary(Of String, folderNodeSearchObj)

                Dim categorySearch As New Microsoft.VisualBasic.Collection
                Dim sCurrentFolderTemp As String = ""
                filterImagesByCategoryAndPathUnion = New Microsoft.VisualBasic.Collection
                Dim currentpathfiltertoArr As String = ""

                ' Folder entries are grouped the same way as in the video branch, with category
                ' ids looked up for media type 1.
                If piccheckedfolders.Count Then

                    For Each Item As Object In piccheckedfolders

                        Dim sFolderParts() As String = Split(Item.ToString(), UDELIM)
                        If sFolderParts(0).Contains(EZFP_CATEGORY) Then
                            sCurrentFolderTemp = sFolderParts(0).Replace(EZFP_CATEGORY, "")
                            If folderSearch.ContainsKey(sCurrentFolderTemp) Then
                                folderSearch.Remove(sCurrentFolderTemp)
                            End If

                            Dim nodeSearch As New folderNodeSearchObj
                            nodeSearch.type = 1
                            nodeSearch.node = sCurrentFolderTemp

                            folderSearch.Add(sCurrentFolderTemp, nodeSearch)

                        Else
                            sCurrentFolderTemp = sFolderParts(1).Replace(EZFP_CATEGORY, "")
                            Dim nodeSearch As New folderNodeSearchObj
                            If folderSearch.ContainsKey(sCurrentFolderTemp) Then
                                nodeSearch = folderSearch(sCurrentFolderTemp)
                                If nodeSearch.type = 2 Then
                                    nodeSearch.node &= UDELIM + UDELIM + addSlash(sFolderParts(0)) + UDELIM + sFolderParts(2)
                                    folderSearch(sCurrentFolderTemp) = nodeSearch
                                End If
                            Else
                                nodeSearch.type = 2
                                nodeSearch.node = addSlash(sFolderParts(0)) + UDELIM + sFolderParts(2)
                                folderSearch.Add(sCurrentFolderTemp, nodeSearch)
                            End If
                        End If
                    Next

                    For Each Item As KeyValuePair(Of String, folderNodeSearchObj) In folderSearch
                        Dim nodeSearch As folderNodeSearchObj = Item.Value
                        If filterImagesByCategoryAndPath.Length > 0 Then
                            filterImagesByCategoryAndPath += " OR "
                        End If

                        currentpathfiltertoArr = ""
                        Select Case nodeSearch.type
                            Case Is = 2
                                Dim folderpaths() As String = Split(nodeSearch.node, UDELIM + UDELIM)
                                Dim categoryid As Integer = -1
                                currentpathfiltertoArr += " ("
                                If Item.Key.Trim.Length > 0 Then
                                    categoryid = getCategoryIdByName(Item.Key, 1)
                                End If
                                If categoryid <> -1 Then
                                    currentpathfiltertoArr += "categoryid = " & categoryid & " AND "
                                End If

                                Dim currentpathsubfilter As String = ""
                                If folderpaths.Length > 1 Then
                                    currentpathsubfilter += "("
                                End If
                                For i As Integer = 0 To folderpaths.Length - 1
                                    Dim pathArray() As String = Split(folderpaths(i), UDELIM)
                                    If i > 0 Then
                                        currentpathsubfilter += " OR "
                                    End If
                                    ' Unlike the video branch, a recursive image path gets only
                                    ' the single prefix test on the stored path.
                                    If pathArray(1) = "True" Then
                                        currentpathsubfilter += "fullpath like '" + pathArray(0).Replace("'", "''") + "%'"
                                    Else
                                        currentpathsubfilter += "fullpath = '" + pathArray(0).Replace("'", "''") + "'"
                                    End If
                                Next
                                If folderpaths.Length > 1 Then
                                    currentpathsubfilter += ")"
                                End If
                                currentpathfiltertoArr = currentpathfiltertoArr + currentpathsubfilter + ") "
                            Case Is = 1
                                currentpathfiltertoArr += "categoryid = " & getCategoryIdByName(nodeSearch.node, 1)
                        End Select

                        filterImagesByCategoryAndPath += currentpathfiltertoArr

                        filterImagesByCategoryAndPathUnion.Add(currentpathfiltertoArr, vbNullString, vbNullString, vbNullString)
                    Next
                Else
                    ' The image fallback list holds category names, so each ticked item becomes a
                    ' categoryid test rather than a path match.
                    For i As Integer = 0 To VideoSearch.chkListDirectory1.Items.Count - 1
                        If VideoSearch.chkListDirectory1.GetItemChecked(i) Then
                            If filterImagesByCategoryAndPath.Length > 0 Then
                                filterImagesByCategoryAndPath += " OR "
                            End If
                            currentpathfiltertoArr = "categoryid = " & getCategoryIdByName(CStr(VideoSearch.chkListDirectory1.Items(i)), 1)
                            filterImagesByCategoryAndPath += currentpathfiltertoArr
                            filterImagesByCategoryAndPathUnion.Add(currentpathfiltertoArr, vbNullString, vbNullString, vbNullString)
                        End If
                    Next
                End If
                folderSearch.Clear()
                categorySearch.Clear()

                ' The image filter is wrapped in parentheses without a trailing " AND ", unlike
                ' the video filter.
                If filterImagesByCategoryAndPath.Length > 0 Then
                    filterImagesByCategoryAndPath = " (" + filterImagesByCategoryAndPath + ") "
                    bIsSearching = True
                End If

                'end determine path search SQL

                If VideoSearch.rbSearchPicCriteria1.Checked Then
                    g_searchFlagOption = 1
                End If
                ' Here the criteria option is read after the path filters, but the same rules
                ' apply: a later checked option wins, and with none checked the previous value
                ' stays.
                If VideoSearch.rbSearchPicCriteria2.Checked Then
                    g_searchFlagOption = 2
                End If
                If VideoSearch.rbSearchPicCriteria3.Checked Then
                    g_searchFlagOption = 3
                End If
                If VideoSearch.rbSearchPicCriteria4.Checked Then
                    g_searchFlagOption = 4
                End If

                If VideoSearch.chkImageOrientation.Checked _
                    Or VideoSearch.chkPictureDate.Checked _
                    Or VideoSearch.chkPictureFilesize.Checked _
                    Or VideoSearch.chkPictureHeight.Checked _
                    Or VideoSearch.chkPictureRating.Checked _
                    Or VideoSearch.chkPictureType.Checked _
                    Or VideoSearch.chkPictureWidth.Checked Then

                    bIsSearching = True
                End If

                If g_SearchImageByID > -1 Then
                    bIsSearching = True
                End If

                bHasPictureSearchCriteria = bIsSearching

                ' Instead of refreshing the recordset directly, the image branch marks the filter
                ' as a search, zeroes the picture count, flags the page for refresh and raises the
                ' image page event.
                filterpics = "SEARCHFILTER"
                totalPictureCount = 0
                brefreshPicsPage = True
                doRaiseImagePageEvent("", 1, False, False, 0, -1, False, False, False, True)
        End Select

        ' Restores the cursor that was set to busy at the start.
        showCursor(0)

        Select Case mediaType
            Case Is = 0
                VideoSearch.Text = "Video Search"
            Case Is = 1
                VideoSearch.Text = "Image Search"
        End Select

        ' A tag count starts only when keywords or checked tags exist for the current media type
        ' and the shared worker is idle. If the worker is still busy, no count is started for this
        ' search. The worker receives the checked state of the ANY-of-these-tags menu item.
        If bypassBackgroundCheck = False Then
            Select Case mediaType
                Case Is = 0

                    If g_movieSearchKeywords.Count > 0 Or vidcheckedtags.Count > 0 Then
                        If bgwContentCountByTag.IsBusy = False Then
                            bgwContentCountByTag.RunWorkerAsync(ANYOfTheseTagsToolStripMenuItem.Checked)
                        End If
                    End If

                Case Is = 1

                    If g_pictureSearchKeywords.Count > 0 Or piccheckedtags.Count > 0 Then
                        If bgwContentCountByTag.IsBusy = False Then
                            bgwContentCountByTag.RunWorkerAsync(ANYOfTheseTagsToolStripMenuItem.Checked)
                        End If

                    End If
            End Select
        End If

        displayStatus("", False, -1, False)
    End Sub

    ''' <summary>
    ''' Shows or hides the clear-search button and the quick search container, always in opposite
    ''' states. hide True hides the button and shows the container; False does the reverse. An mtype
    ''' of 2 targets WebBrowser1, and any other value targets WebBrowser2. Both jQuery statements
    ''' run through execJSScript.
    ''' </summary>
    Public Sub doToggleSearchCancel(ByVal hide As Boolean, ByVal mtype As Integer)
        '$('#ezfp_clearsearch').css('display','inline-block');
        Dim wb As EZFP_Webbrowser = WebBrowser2
        If mtype = 2 Then
            wb = WebBrowser1
        End If

        Dim s As String = "$('#ezfp_clearsearch').css('display','" + If(hide, "none", "inline-block") + "');"
        execJSScript(wb, s, False)

        '$("#quicksearchcontainer").css('display','inline-block');
        s = "$('#quicksearchcontainer').css('display','" + If(hide, "inline-block", "none") + "');"
        execJSScript(wb, s, False)

        wb = Nothing
    End Sub

    ''' <summary>
    ''' Returns True as soon as one file of the configured image types passes the image filter,
    ''' meaning filterPic returns False for it. A folder with no such file returns False.
    ''' </summary>
    Private Function directoryHasImages(ByVal directory As String) As Boolean
        Dim imageTypes() As String = Split(EZFP_IMAGE_FILE_TYPES, ";")
        Dim bHasImages As Boolean = False
        Dim sFile As String = ""
        ' Each type is appended directly to the directory to form the Dir pattern. The trailing
        ' backslash keeps a folder and a type such as "*.jpg" from running together into one name.
        If Not directory.EndsWith("\") Then
            directory &= "\"
        End If
        For Each sImageType As String In imageTypes
            ' Dir with a pattern starts a new listing, and Dir() with no argument continues it,
            ' returning "" when no files remain. FileAttribute.Normal leaves hidden and system
            ' files out.
            sFile = Dir(directory & sImageType, FileAttribute.Normal)
            Do While sFile <> ""
                If Not filterPic(directory & sFile, EZFP_IMAGE_FILTER) Then
                    bHasImages = True
                    Exit Do
                End If
                sFile = Dir()
            Loop
            ' Stops checking further types once a match is found.
            If bHasImages Then
                Exit For
            End If
        Next
        Return bHasImages
    End Function


End Class
