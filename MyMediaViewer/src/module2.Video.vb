Imports System.Collections.Concurrent
Imports System.Data.SqlServerCe
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' The video library list: the movies rows of the current view (tblMovies) turned into the rows of
''' the grid and the thumbnail pages (g_videoGridRows), the selection, the page state, and the
''' lookups of single videos by ID or name.
''' </summary>
Partial Module module2

#Region "Video list and page state"

    ''' <summary>Rows of the last video query; loadMovies turns them into g_videoGridRows.</summary>
    Public tblMovies As List(Of movies)
    ''' <summary>Rows of the video list by 0-based row index (the grid's itemnum - 1).</summary>
    Public g_videoGridRows As New Dictionary(Of Integer, videoProps)
    ''' <summary>Row index by movie ID.</summary>
    Public g_videoGridRowsByID As New Dictionary(Of Integer, Integer)
    ''' <summary>Row index by full path and file name.</summary>
    Public g_videoGridRowsByName As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Number of rows in the video list.</summary>
    Public g_videoGridTotalItems As Integer = 0
    ''' <summary>Videos written to the page since the page was built, load-more pages included.</summary>
    Public g_VideoTotalVisibleItems As Integer = 0
    ''' <summary>Selected rows of the video list, keyed by row index.</summary>
    Public g_videoSelectedParams As New Dictionary(Of Integer, videoSelectedParams)
    ''' <summary>Entries of the clip and playlist pages, in page order.</summary>
    Public g_ezfpVideoObject As New Dictionary(Of Integer, ezfpVideoObject)
    ''' <summary>Details bgwVideoProps reads for the videos on the page, keyed by row position.</summary>
    Public g_ezfpVideoProps As New ConcurrentDictionary(Of Integer, ezfpVideoProps)
    ''' <summary>Videos whose frame rate bgwVideoFPSGenerator reads, keyed by movie ID.</summary>
    Public g_videoFPSDict As New Dictionary(Of String, videoFPSObject)
    Public g_videoDisplayObject As New videoDisplayObject
    Public g_VisibleMediaItems As New visibleMediaItems
    ''' <summary>Shuffled order for random play through the list.</summary>
    Public ezfpRandomVideo As New RandomVideo
    ''' <summary>Folders the video list comes from, keyed by folder.</summary>
    Public EZFPCurrentMediaInfo_Videos As New Dictionary(Of String, ezfpCategoryPathNode)
    ''' <summary>
    ''' Name lists of the page menus by list: 0 playlists ("name" UDELIM count), 1 video saved
    ''' searches, 2 picture saved searches, 3 slideshows, 4 and 5 positions in the video and
    ''' picture recent searches.
    ''' </summary>
    Public ezfpUserMediaCollection As Dictionary(Of Integer, List(Of String)) = newUserMediaCollection()

    ''' <summary>Kind of video page shown: 0 categories, 1 folders, 2 videos, 3 tag category.</summary>
    Public iVideoPage As Integer = 2
    ''' <summary>iVideoPage before the page shown now.</summary>
    Public iLastVideoPage As Integer = 2
    ''' <summary>Layout of the video page: 1 thumbnails, 2 details, 3 grid.</summary>
    Public videoPageView As Integer = 1
    ''' <summary>Thumbnails are laid out by Isotope (config "usevidisolayout").</summary>
    Public g_UseVideoISOLayout As Boolean = False
    ''' <summary>What the editable names of the page are (eVideoObjectContext): 0 categories, 1 folders, 2 videos, 3 tags.</summary>
    Public g_VideoObjectContext As Integer = 2
    ''' <summary>Number of the video list option chosen last (optVidOptions1..7).</summary>
    Public g_VideoOptionKey As Integer = 1
    ''' <summary>The video list is a subset of the library (search, filter, favourites...).</summary>
    Public gVideoFiltered As Boolean = False
    Public bFindVidDuplicates As Boolean = False
    ''' <summary>The duplicate search message is still to be shown.</summary>
    Public bFindVidDuplicatesMsg As Boolean = False
    ''' <summary>The video list holds only videos whose file is missing.</summary>
    Public bFindVidInaccessible As Boolean = False
    ''' <summary>The next loadMovies shuffles the list.</summary>
    Public bShuffleMedia As Boolean = False
    ''' <summary>The last video view of the previous session is being restored.</summary>
    Public bLoadLastVideoView As Boolean = False
    ''' <summary>The next video page highlights currentMovie once it is loaded.</summary>
    Public HighlightLastSelectedMovie As Boolean = False
    ''' <summary>The library is being refreshed from the disk.</summary>
    Public bRefreshingMovies As Boolean = False
    ''' <summary>Set by the folder refresh once the paths have been read again.</summary>
    Public videoPathsRefreshed As Boolean = False
    ''' <summary>
    ''' Fields of the details view, in page order. The CSS class of each row is "ezfp-d" and the
    ''' lower-cased name; the config value "videodetailfields" lists the ones shown.
    ''' </summary>
    Public ezfpVideoDetailFields As String = "Filename,Title,Path,Category,Date,Filesize,Type,Dimensions,Kbps,Fps,Views,Length,Playlists,MPAA,Rating,Tags,Cast"
    ''' <summary>The detail fields were changed while the page was shown.</summary>
    Public ezfpVideoDetailFieldsChangedEvent As Boolean = False
    ''' <summary>Videos are also known by their checksum (config "ezfpchecksum").</summary>
    Public bEZFPChecksum As Boolean = False
    ''' <summary>Page edits wait for the unique identifier (checksum) run; see doCheckMediaHash.</summary>
    Public g_chkMediaHashExists As Boolean = False

    ''' <summary>Full path and name of the current video.</summary>
    Public currentMovie As String = ""
    Public currentMovieID As Integer = -1
    ''' <summary>1-based row number of the current video, -1 when none.</summary>
    Public currentMovieRowNum As Integer = -1
    ''' <summary>Full path and name of the video playing.</summary>
    Public EZFPGlobalMovieName As String = ""
    Public EZFPGlobalMovieID As Integer = -1

    ''' <summary>Values of videoPageView by layout name: Stacked is the grid.</summary>
    Public Enum Pages
        Stacked = 3
    End Enum

    ''' <summary>File existence by full name, for doesMediaFileExist.</summary>
    Private g_mediaFileExists As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

    Private Function newUserMediaCollection() As Dictionary(Of Integer, List(Of String))
        Dim d As New Dictionary(Of Integer, List(Of String))
        For i As Integer = 0 To 5
            d.Add(i, New List(Of String))
        Next
        Return d
    End Function

#End Region

#Region "Video queries"

    ''' <summary>
    ''' Movies rows of a query on the database in use. {0}, {1}... in the text are the parameters
    ''' in order; an error gives an empty list.
    ''' </summary>
    Public Function getVideosBySQLHelper(ByVal sql As String, ParamArray parameters() As Object) As List(Of movies)
        Dim result As New List(Of movies)
        Try
            result = db.ExecuteStoreQuery(Of movies)(sql, getStoreQueryParameters(sql, parameters)).ToList
        Catch ex As Exception
            result = New List(Of movies)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' As getVideosBySQLHelper, for the query of the video list: the query and its parameters are
    ''' kept in ezfpSQLObjectVideo, so the list can be read again (sort, filter, save search).
    ''' </summary>
    Public Function getVideosBySQLMain(ByVal sql As String, ParamArray parameters() As Object) As List(Of movies)
        Dim params() As Object = getStoreQueryParameters(sql, parameters)
        Try
            ezfpSQLObjectVideo.SQL = sql
            ezfpSQLObjectVideo.params = New Collection
            For Each p As Object In params
                ezfpSQLObjectVideo.params.Add(If(IsDBNull(p), "", p))
            Next
            If IsNothing(ezfpSQLObjectVideo.keywords) Then ezfpSQLObjectVideo.keywords = ""
        Catch ex As Exception
        End Try
        Dim rows As List(Of movies) = getVideosBySQLHelper(sql, params)
        updateCurrentVideoFolders(rows)
        Return rows
    End Function

    ''' <summary>The folders of the video list (EZFPCurrentMediaInfo_Videos), in list order.</summary>
    Private Sub updateCurrentVideoFolders(ByVal rows As List(Of movies))
        EZFPCurrentMediaInfo_Videos.Clear()
        For Each m As movies In rows
            Dim fpath As String = m.fullpath & ""
            If Not EZFPCurrentMediaInfo_Videos.ContainsKey(fpath) Then
                Dim node As New ezfpCategoryPathNode
                node.path = fpath
                node.categoryid = If(m.categoryid, -1)
                If gEZFP_MediaFolderCache.g_videoCategoryLookup.ContainsKey(node.categoryid) Then node.category = gEZFP_MediaFolderCache.g_videoCategoryLookup(node.categoryid).category
                EZFPCurrentMediaInfo_Videos.Add(fpath, node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The parameters the text uses: as many as the highest {n} in it, Nothing sent as NULL. Saved
    ''' searches pass 30 parameters whatever their query uses.
    ''' </summary>
    Private Function getStoreQueryParameters(ByVal sql As String, ByVal parameters() As Object) As Object()
        Dim n As Integer = 0
        For Each m As Match In Regex.Matches(If(sql, ""), "\{(\d+)\}")
            n = Math.Max(n, CInt(m.Groups(1).Value) + 1)
        Next
        Dim params(n - 1) As Object
        For i As Integer = 0 To n - 1
            Dim v As Object = Nothing
            If Not IsNothing(parameters) AndAlso i < parameters.Length Then v = parameters(i)
            params(i) = If(IsNothing(v), DBNull.Value, v)
        Next
        Return params
    End Function

    ''' <summary>
    ''' Reads the video list of the current view again (option, search, selected folders) into the
    ''' grid rows. applyVideoFilters also applies the filter panel; updateStatus refreshes the status
    ''' bar counts.
    ''' </summary>
    Public Sub refreshVideoRecordset(Optional ByVal applyVideoFilters As Boolean = False, Optional ByVal updateStatus As Boolean = True)
        Dim conditions As New List(Of String)
        Dim params As New List(Of Object)
        Dim orderBy As String = getVideoSortParams()
        Dim bFiltered As Boolean = True

        Try
            If bFindVidDuplicates Then
                conditions.Add("(checksum is not null and checksum <> '') and checksum in (select checksum from movies group by checksum having count(*) > 1)")
                orderBy = " ORDER BY checksum, filename"
            ElseIf bHasVideoSearchCriteria Then
                addVideoSearchConditions(conditions, params)
            ElseIf frmMain.optVidOptions2.Checked Then
                ' Favourites: rated at least the favourite rating (two per star).
                conditions.Add("rating >= " & CInt(Val(frmSettings.cmboFavRating.Text) * 2) & " AND rating > 0")
            ElseIf frmMain.optVidOptions3.Checked Then
                conditions.Add("lastviewdate IS NOT NULL")
                orderBy = " ORDER BY lastviewdate DESC"
            ElseIf frmMain.optVidOptions4.Checked Then
                conditions.Add("plays > 0")
                orderBy = " ORDER BY plays DESC"
            ElseIf frmMain.optVidOptions5.Checked Then
                conditions.Add("ID IN (SELECT videoid FROM videowatchlater)")
            Else
                bFiltered = False
            End If

            ' Selected folders and categories (" (...) AND ") and the quick filter narrow every list.
            Dim folderFilter As String = trimSQLConnectors(filterVideosByCategoryAndPath)
            If folderFilter.Length > 0 AndAlso Not bHasVideoSearchCriteria Then
                conditions.Add("(" & folderFilter & ")")
                bFiltered = True
            End If
            ' The categories shown (doNavigateVideoFolderByCategoryPath fills them for this refresh).
            If frmMain.vidsearchcategories.Count > 0 Then
                Dim catIDs As New List(Of String)
                For Each c As Object In frmMain.vidsearchcategories
                    catIDs.Add(CStr(getCategoryIdByName(CStr(c), 0)))
                Next
                conditions.Add("categoryid IN (" & String.Join(",", catIDs) & ")")
                bFiltered = True
            End If
            Dim quickFilter As String = trimSQLConnectors(g_QuickVideofilter)
            If quickFilter.Length > 0 Then
                conditions.Add("(" & quickFilter & ")")
                bFiltered = True
            End If

            Dim sql As String = "SELECT * FROM movies" & If(conditions.Count > 0, " WHERE " & String.Join(" AND ", conditions), "") & orderBy

            tblMovies = getVideosBySQLMain(sql, params.ToArray)
            If bFindVidInaccessible Then
                tblMovies = tblMovies.FindAll(Function(m) Not File.Exists(m.fullpath & m.filename))
                bFiltered = True
            End If
            loadMovies(bFiltered, applyVideoFilters)
            tblMovies = Nothing
            ' A search shown becomes a history entry and a recent search.
            If bHasVideoSearchCriteria Then doVideoSearchPostEvent()
            If updateStatus Then frmMain.updateStatusStrip(0, gVideoFiltered)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Conditions of the video search set by performMediaSearch and the search window: keywords,
    ''' folders, tags, clips and the file attributes.
    ''' </summary>
    Private Sub addVideoSearchConditions(ByRef conditions As List(Of String), ByRef params As List(Of Object))
        Dim keywordCondition As String = trimSQLConnectors(vidkeywordSearchJoin)
        Dim tagCondition As String = getVideoTagSearchCondition()

        If keywordCondition.Length > 0 AndAlso tagCondition.Length > 0 AndAlso VideoSearch.chkMovieSearchUnion.Checked Then
            ' Videos that match either the keywords or the tags.
            conditions.Add("((" & keywordCondition & ") OR " & tagCondition & ")")
        Else
            If keywordCondition.Length > 0 Then conditions.Add("(" & keywordCondition & ")")
            If tagCondition.Length > 0 Then conditions.Add(tagCondition)
        End If

        Dim folderFilter As String = trimSQLConnectors(filterVideosByCategoryAndPath)
        If folderFilter.Length > 0 Then conditions.Add("(" & folderFilter & ")")

        ' A search for one video is used once.
        If g_SearchVideoByID > -1 Then
            conditions.Add("ID = " & g_SearchVideoByID)
            g_SearchVideoByID = -1
        End If

        With VideoSearch
            If .chkBookmark.Checked Then conditions.Add("ID IN (SELECT videoid FROM videoclips)")
            If .chkMovieDate.Checked Then
                Dim d As Date = .dtpMovieDate.Value.Date
                ' Dates go in as ISO text, which the recent searches keep as they are.
                If getSQLOperator(.cmbMovieDate.Text) = "=" Then
                    conditions.Add("(filedate >= {" & params.Count & "} AND filedate < {" & params.Count + 1 & "})")
                    params.Add(d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
                    params.Add(d.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
                Else
                    conditions.Add("filedate " & getSQLOperator(.cmbMovieDate.Text) & " {" & params.Count & "}")
                    params.Add(d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
                End If
            End If
            ' The size is entered in MB.
            If .chkMovieFilesize.Checked Then conditions.Add("filesize " & getSQLOperator(.cmbMovieFilesize.Text) & " " & CDbl(.nMovieFilesize.Value) * 1048576)
            If .chkMovieHeight.Checked AndAlso Val(.nMovieHeight.Text) > 0 Then conditions.Add("height " & getSQLOperator(.cmbMovieHeight.Text) & " " & CInt(Val(.nMovieHeight.Text)))
            If .chkMovieWidth.Checked AndAlso Val(.nMovieWidth.Text) > 0 Then conditions.Add("width " & getSQLOperator(.cmbMovieWidth.Text) & " " & CInt(Val(.nMovieWidth.Text)))
            If .chkMovieKbps.Checked Then conditions.Add("kbps " & getSQLOperator(.cmbMovieKBPS.Text) & " " & CInt(.nMovieKbps.Value))
            ' The length is picked as a time of day, hh:mm:ss.
            If .chkMovieLength.Checked Then conditions.Add("length " & getSQLOperator(.cmbMovieLength.Text) & " " & CInt(.nMovieLength.Value.TimeOfDay.TotalSeconds))
            If .chkMovieRating.Checked AndAlso Val(.VidSearchStarRating) > 0 Then conditions.Add("rating " & getSQLOperator(.cmbVidRatingOp.Text) & " " & CInt(Val(.VidSearchStarRating)))
            If .chkMovieType.Checked AndAlso .cmbMovieType.Text.Trim.Length > 0 Then
                conditions.Add("filename LIKE {" & params.Count & "}")
                params.Add("%." & .cmbMovieType.Text.Trim)
            End If
            If .chkVideoOrientation.Checked Then
                Select Case .cmbVideoOrientation.Text
                    Case "Portrait" : conditions.Add("height > width")
                    Case "Landscape" : conditions.Add("height <= width")
                End Select
            End If
        End With

        Dim additional As String = trimSQLConnectors(gVideoSearchAdditionalParams)
        If additional.Length > 0 Then conditions.Add("(" & additional & ")")
    End Sub

    ''' <summary>
    ''' Tag condition of the video search from the searched tags (g_movieSearchKeywords) and the
    ''' tags checked in the tag panel, by the search option: 1 any, 2 all, 3 none of the tags, 4
    ''' videos without tags. "" when there is nothing to match.
    ''' </summary>
    Private Function getVideoTagSearchCondition() As String
        Dim keywordType As Integer = mediaTypes.movie
        If g_searchFlagOption = 4 Then
            Return "ID NOT IN (SELECT remoteid FROM keyword WHERE type = " & keywordType & ")"
        End If

        Dim included As New List(Of String)
        Dim excluded As New List(Of String)
        If Not IsNothing(g_movieSearchKeywords) Then
            For Each kv As KeyValuePair(Of String, String) In g_movieSearchKeywords
                If kv.Key.Contains(EZFP_EXCLUDE_TAG) Then
                    excluded.Add(" keytags NOT LIKE '%""" & Replace(Replace(escapeLikePattern(kv.Key), "'", "''"), EZFP_EXCLUDE_TAG, "") & """%' ESCAPE '!' ")
                ElseIf kv.Key.Contains(EZFP_EXACT_TAG) Then
                    included.Add(" keytags LIKE '%""" & Replace(Replace(escapeLikePattern(kv.Key), "'", "''"), EZFP_EXACT_TAG, "") & """%' ESCAPE '!' ")
                Else
                    included.Add(" keytags LIKE '%" & Replace(escapeLikePattern(kv.Key), "'", "''") & "%' ESCAPE '!' ")
                End If
            Next
        End If
        Dim tagJoin As String = If(g_searchFlagOption = 1 OrElse g_searchFlagOption = 3, " OR ", " AND ")
        Dim tagCondition As String = If(included.Count > 0, "(" & String.Join(tagJoin, included) & ")", "")

        If Not IsNothing(vidcheckedtags) Then
            Dim checkedTags As New List(Of String)
            For Each t As Object In vidcheckedtags
                checkedTags.Add(" keytags LIKE '%" & Replace(escapeLikePattern(CStr(t)), "'", "''") & "%' ESCAPE '!' ")
            Next
            If checkedTags.Count > 0 Then
                Dim checkedJoin As String = If(frmMain.ANYOfTheseTagsToolStripMenuItem.Checked, " OR ", " AND ")
                Dim checkedCondition As String = "(" & String.Join(checkedJoin, checkedTags) & ")"
                tagCondition = If(tagCondition.Length > 0, "(" & tagCondition & checkedJoin & checkedCondition & ")", checkedCondition)
            End If
        End If
        If excluded.Count > 0 Then
            Dim excludedCondition As String = "(" & String.Join(" AND ", excluded) & ")"
            tagCondition = If(tagCondition.Length > 0, tagCondition & " AND " & excludedCondition, excludedCondition)
        End If
        If tagCondition.Length = 0 Then Return ""

        Return "ID " & If(g_searchFlagOption = 3, "NOT ", "") & "IN (SELECT remoteid FROM keyword WHERE type = " & keywordType & " AND " & tagCondition & ")"
    End Function

    ''' <summary>Clause text without a leading WHERE/AND and a trailing AND/OR.</summary>
    Private Function trimSQLConnectors(ByVal clause As String) As String
        Dim s As String = If(clause, "").Trim
        s = Regex.Replace(s, "^(WHERE|AND)\s+", "", RegexOptions.IgnoreCase).Trim
        s = Regex.Replace(s, "\s+(AND|OR)$", "", RegexOptions.IgnoreCase).Trim
        If s = "()" Then s = ""
        Return s
    End Function

    ''' <summary>The comparison chosen in a search box; anything else counts as &gt;=.</summary>
    Private Function getSQLOperator(ByVal op As String) As String
        Select Case Trim(op)
            Case "<", "<=", "=", ">", ">="
                Return Trim(op)
        End Select
        Return ">="
    End Function

    ''' <summary>
    ''' Turns tblMovies into the rows of the video list (g_videoGridRows, by name and by ID), writes
    ''' the grid source vidgridsource.json and clears the selection, whose keys are row indexes.
    ''' videoFiltered: the list is a subset of the library. applyVideoFilters: the filter panel
    ''' (g_ezfp_video_filters) is applied. bShuffleMedia shuffles the list once.
    ''' </summary>
    Public Sub loadMovies(Optional ByVal videoFiltered As Boolean = True, Optional ByVal applyVideoFilters As Boolean = True)
        Dim movieList As New List(Of movies)
        If Not IsNothing(tblMovies) Then movieList.AddRange(tblMovies)

        Try
            If bShuffleMedia Then
                bShuffleMedia = False
                Dim rnd As New Random
                For n As Integer = movieList.Count - 1 To 1 Step -1
                    Dim k As Integer = rnd.Next(n + 1)
                    Dim t As movies = movieList(n)
                    movieList(n) = movieList(k)
                    movieList(k) = t
                Next
            End If

            If applyVideoFilters AndAlso g_ezfp_video_filters.hasFilters Then
                g_ezfp_video_filters.originalCount = movieList.Count
                Dim tagIDs As HashSet(Of Integer) = getVideoFilterTagIDs()
                movieList = movieList.FindAll(Function(m) isVideoInFilter(m, tagIDs))
            End If
        Catch ex As Exception
        End Try

        doClearVideoGridData()
        frmMain.videogrid_doClearSelectedRows()
        g_videoSelectedParams.Clear()
        videoGridJSONSource.Clear()

        Dim displaySize As Double = 0
        Dim idx As Integer = 0
        For Each m As movies In movieList
            Try
                Dim vp As New videoProps
                populateVPropsFromVideo(vp, m)
                g_videoGridRows.Add(idx, vp)
                If Not g_videoGridRowsByName.ContainsKey(vp.fullpath & vp.fileName) Then g_videoGridRowsByName.Add(vp.fullpath & vp.fileName, idx)
                If Not g_videoGridRowsByID.ContainsKey(vp.ID) Then g_videoGridRowsByID.Add(vp.ID, idx)
                addMovieToListRange(idx, vp)
                displaySize += vp.filesize
                idx += 1
            Catch ex As Exception
            End Try
        Next
        g_videoGridTotalItems = idx

        QuickWriteFile(LocalAppDataTempFolder & "\vidgridsource.json", "[" & videoGridJSONSource.ToString & "]", False, False)
        videoGridJSONSource.Clear()

        gVideoFiltered = videoFiltered
        gmediaContentInfo.displayVideos = idx
        gmediaContentInfo.displayVideoSize = displaySize
        If Not videoFiltered Then bGlobalDBNoRecords = (idx = 0)

        ezfpRandomVideo.clear()
        g_videoDisplayObject.hasValidCachePage = False
        g_videoDisplayObject.cachedPageColl.Clear()
    End Sub

    ''' <summary>IDs of the videos whose tags contain the tag filter text; Nothing without one.</summary>
    Private Function getVideoFilterTagIDs() As HashSet(Of Integer)
        Dim tagText As String = If(g_ezfp_video_filters.ezfp_filter_tags, "").Trim
        If tagText.Length = 0 Then Return Nothing
        Dim ids As New HashSet(Of Integer)
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT remoteid FROM keyword WHERE type = @0 AND keytags LIKE @1 ESCAPE '!'", conn)
                    cmd.Parameters.AddWithValue("@0", CInt(mediaTypes.movie))
                    cmd.Parameters.AddWithValue("@1", "%" & escapeLikePattern(tagText) & "%")
                    Using r As SqlCeDataReader = cmd.ExecuteReader()
                        While r.Read
                            If Not IsDBNull(r(0)) Then ids.Add(CInt(r(0)))
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return ids
    End Function

    ''' <summary>
    ''' The video passes the options of the filter panel (the numbers are the positions of the
    ''' choices offered by doAddVideoFilterPanel, from 1).
    ''' </summary>
    Private Function isVideoInFilter(ByVal m As movies, ByVal tagIDs As HashSet(Of Integer)) As Boolean
        With g_ezfp_video_filters
            Dim filename As String = If(.ezfp_filter_filename, "").Trim
            If filename.Length > 0 AndAlso If(m.filename, "").IndexOf(filename, StringComparison.OrdinalIgnoreCase) < 0 Then Return False
            If Not IsNothing(tagIDs) AndAlso Not tagIDs.Contains(m.ID) Then Return False

            Dim size As Double = m.filesize.GetValueOrDefault
            Select Case CInt(.ezfp_filter_size_option)
                Case 1 : If size > 100 * 1048576.0 Then Return False
                Case 2 : If size > 500 * 1048576.0 Then Return False
                Case 3 : If size < 1073741824.0 Then Return False
            End Select
            Dim length As Integer = m.length.GetValueOrDefault
            Select Case CInt(.ezfp_filter_length_option)
                Case 1 : If length > 300 Then Return False
                Case 2 : If length > 600 Then Return False
                Case 3 : If length < 1800 Then Return False
            End Select
            Dim width As Integer = m.width.GetValueOrDefault
            Select Case CInt(.ezfp_filter_width_option)
                Case 1 : If width > 640 Then Return False
                Case 2 : If width > 1280 Then Return False
                Case 3 : If width < 1920 Then Return False
            End Select
            Dim kbps As Integer = m.kbps.GetValueOrDefault
            Select Case CInt(.ezfp_filter_kbps_option)
                Case 1 : If kbps > 1000 Then Return False
                Case 2 : If kbps > 3000 Then Return False
                Case 3 : If kbps < 6000 Then Return False
                Case 4 : If kbps < 15000 Then Return False
                Case 5 : If kbps < 30000 Then Return False
            End Select
            ' Option n: at least n stars.
            If CInt(.ezfp_filter_rating_option) > 0 AndAlso m.rating.GetValueOrDefault < CInt(.ezfp_filter_rating_option) * 2 Then Return False
            Select Case CInt(.ezfp_filter_orientation_option)
                Case 1 : If m.height.GetValueOrDefault > width Then Return False
                Case 2 : If m.height.GetValueOrDefault <= width Then Return False
            End Select
            If CInt(.ezfp_filter_type_option) > 0 Then
                Dim types() As String = Split(module2.doBuildMediaFilterByFileType(0), UDELIM)
                Dim i As Integer = CInt(.ezfp_filter_type_option) - 1
                If i < types.Length Then
                    Dim ext As String = If(m.extension, Path.GetExtension(If(m.filename, ""))).Replace(".", "").Trim
                    If Not String.Equals(ext, types(i).Replace(".", "").Trim, StringComparison.OrdinalIgnoreCase) Then Return False
                End If
            End If
        End With
        Return True
    End Function

    ''' <summary>Adds the row to the grid source (videoGridJSONSource): its itemnum (idx + 1) and ID.</summary>
    Public Sub addMovieToListRange(ByVal idx As Integer, ByVal vp As videoProps)
        If videoGridJSONSource.Length > 0 Then videoGridJSONSource.Append(",")
        videoGridJSONSource.Append("{""itemnum"": """ & idx + 1 & """,""id"": """ & vp.ID & """}")
    End Sub

    ''' <summary>Empties the rows of the video list.</summary>
    Public Sub doClearVideoGridData()
        g_videoGridRows.Clear()
        g_videoGridRowsByID.Clear()
        g_videoGridRowsByName.Clear()
        g_videoGridTotalItems = 0
    End Sub

    ''' <summary>Stores a changed row of the video list under its index.</summary>
    Public Sub doUpdateVideoDataCollection(ByVal vp As videoProps, ByVal idx As Integer)
        If Not g_videoGridRows.ContainsKey(idx) Then Exit Sub
        g_videoGridRows(idx) = vp
        ' A renamed file moves its entry in the by-name index.
        Dim name As String = vp.fullpath & vp.fileName
        If Not g_videoGridRowsByName.ContainsKey(name) Then
            For Each k As String In g_videoGridRowsByName.Where(Function(kv) kv.Value = idx).Select(Function(kv) kv.Key).ToList
                g_videoGridRowsByName.Remove(k)
            Next
            g_videoGridRowsByName.Add(name, idx)
        End If
    End Sub

    ''' <summary>Fills a row of the video list from a movies row.</summary>
    Public Sub populateVPropsFromVideo(ByRef vp As videoProps, ByVal m As movies)
        If IsNothing(vp) Then vp = New videoProps
        With vp
            .ID = m.ID
            .fullpath = If(m.fullpath, "")
            .fileName = If(m.filename, "")
            .title = If(m.title, "")
            .checksum = If(m.checksum, "")
            .extension = If(m.extension, "")
            .thumbname = If(m.thumbname, "")
            .mpaa = If(m.mpaa, "")
            .categoryid = m.categoryid.GetValueOrDefault
            .filesize = m.filesize.GetValueOrDefault
            .filedate = m.filedate.GetValueOrDefault
            .addeddate = m.addedDate.GetValueOrDefault
            .width = m.width.GetValueOrDefault
            .height = m.height.GetValueOrDefault
            .bitrate = m.kbps.GetValueOrDefault
            .duration = m.length.GetValueOrDefault
            .durstring = If(m.lengthstring, "")
            .fps = CDbl(m.fps.GetValueOrDefault)
            .rating = m.rating.GetValueOrDefault
            .views = m.plays.GetValueOrDefault
            .bookmarks = If(m.renamed.GetValueOrDefault, 1, 0)
        End With
    End Sub

    ''' <summary>Fills a row of the video list from a reader over the columns of movies.</summary>
    Public Sub populateVPropsFromReader(ByRef vp As videoProps, ByVal r As IDataRecord)
        If IsNothing(vp) Then vp = New videoProps
        With vp
            .ID = CInt(readerValue(r, "ID", 0))
            .fullpath = CStr(readerValue(r, "fullpath", ""))
            .fileName = CStr(readerValue(r, "filename", ""))
            .title = CStr(readerValue(r, "title", ""))
            .checksum = CStr(readerValue(r, "checksum", ""))
            .extension = CStr(readerValue(r, "extension", ""))
            .thumbname = CStr(readerValue(r, "thumbname", ""))
            .mpaa = CStr(readerValue(r, "mpaa", ""))
            .categoryid = CInt(readerValue(r, "categoryid", 0))
            .filesize = CDbl(readerValue(r, "filesize", 0))
            .filedate = CDate(readerValue(r, "filedate", Date.MinValue))
            .addeddate = CDate(readerValue(r, "addedDate", Date.MinValue))
            .width = CInt(readerValue(r, "width", 0))
            .height = CInt(readerValue(r, "height", 0))
            .bitrate = CInt(readerValue(r, "kbps", 0))
            .duration = CInt(readerValue(r, "length", 0))
            .durstring = CStr(readerValue(r, "lengthstring", ""))
            .fps = CDbl(readerValue(r, "fps", 0))
            .rating = CInt(readerValue(r, "rating", 0))
            .views = CInt(readerValue(r, "plays", 0))
            .bookmarks = If(CBool(readerValue(r, "renamed", False)), 1, 0)
        End With
    End Sub

    ''' <summary>Column value of the reader, or defaultValue when it is NULL or missing.</summary>
    Private Function readerValue(ByVal r As IDataRecord, ByVal column As String, ByVal defaultValue As Object) As Object
        Try
            Dim v As Object = r(column)
            If IsNothing(v) OrElse IsDBNull(v) Then Return defaultValue
            Return v
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' The text a column of the video list shows (the grid column ids, plus fullmoviename,
    ''' duration and vwidth/vheight in plain numbers, hd, irating and the raw tags).
    ''' </summary>
    Public Function convertVPropstoDisplayString(ByVal vp As videoProps, ByVal column As String, Optional ByVal idx As Integer = -1) As String
        If IsNothing(vp) Then Return ""
        Try
            Select Case LCase(column)
                Case "id" : Return CStr(vp.ID)
                Case "itemnum" : Return CStr(idx + 1)
                Case "filename" : Return vp.fileName
                Case "fullpath" : Return vp.fullpath
                Case "fullmoviename" : Return vp.fullpath & vp.fileName
                Case "title" : Return If(vp.title, "")
                Case "checksum" : Return If(vp.checksum, "")
                Case "extension"
                    Return If(vp.extension.Length > 0, vp.extension, LCase(Path.GetExtension(vp.fileName)))
                Case "filesize" : Return convertNumbertoData(vp.filesize)
                Case "filedate" : Return If(vp.filedate = Date.MinValue, "", vp.filedate.ToString)
                Case "addeddate" : Return If(vp.addeddate = Date.MinValue, "", vp.addeddate.ToString)
                Case "length"
                    If vp.durstring.Length > 0 Then Return vp.durstring
                    Return If(vp.duration > 0, convertSecondsToDuration(vp.duration), "")
                Case "duration" : Return CStr(vp.duration)
                Case "width", "dimensions" : Return If(vp.width > 0, vp.width & " x " & vp.height, "")
                Case "vwidth" : Return CStr(vp.width)
                Case "vheight" : Return CStr(vp.height)
                Case "hd" : Return If(vp.height >= 720, "1", "0")
                Case "kbps" : Return If(vp.bitrate > 0, vp.bitrate & " kbps", "")
                Case "plays" : Return CStr(vp.views)
                Case "irating" : Return CStr(vp.rating)
                Case "rating"
                    ' Five stars; a click rates the video of the row (doSetRowRating in the grid page).
                    Dim sb As New StringBuilder
                    For i As Integer = 1 To 5
                        sb.Append("<img class='cimg grating' id='g" & vp.ID & "_rimg" & i & "' data-x='" & i & "' onclick=""doSetRowRating(" & i & ", '" & idx & ":" & vp.ID & "'); window.event.cancelBubble = true;"" src='../graphics/" & frmMain.getRatingImg(i, vp.rating, False) & "'>")
                    Next
                    Return sb.ToString
                Case "fps" : Return If(vp.fps > 0, vp.fps.ToString(CultureInfo.CurrentCulture), "")
                Case "mpaa" : Return If(vp.mpaa, "")
                Case "thumb", "thumbnail" : Return If(vp.thumbname, "")
                Case "bookmarks" : Return CStr(vp.bookmarks)
                Case "videoclips" : Return If(vp.videoclips, "")
                Case "category" : Return If(vp.categoryid > 0, getCategoryNameById(vp.categoryid), "")
                Case "tags" : Return If(vp.tags, "")
                Case "rawtags" : Return If(vp.rawtags, "")
                Case "cast" : Return If(vp.cast, "")
                Case "rawcast" : Return If(vp.rawcast, "")
                Case "playlists" : Return If(vp.playlists, "")
            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>A rating of 0 to 10 (as text) in whole stars and a half star.</summary>
    Public Function getMediaRating(ByVal rating As String) As mediaRating
        Dim r As New mediaRating
        Dim n As Integer = CInt(Math.Max(0, Math.Min(10, Val(rating))))
        r.fullstars = n \ 2
        r.halfstar = (n Mod 2 = 1)
        Return r
    End Function

    ''' <summary>Movies of the categories selected on the video categories page.</summary>
    Public Function doGetAllVideosForSelectedCategories() As List(Of movies)
        Dim ids As New List(Of String)
        For Each category As String In g_selectedVideoCategories
            Dim id As Integer = getCategoryIdByName(category, 0)
            If id <> -1 Then ids.Add(CStr(id))
        Next
        If ids.Count = 0 Then Return New List(Of movies)
        Return getVideosBySQLHelper("SELECT * FROM movies WHERE categoryid IN (" & String.Join(",", ids) & ")" & getVideoSortParams())
    End Function

    ''' <summary>
    ''' Movies of the folders selected on the video folders page; a folder with sub-folders takes
    ''' theirs too, a selected category all of its videos.
    ''' </summary>
    Public Function doGetAllVideosForSelectedFolders() As List(Of movies)
        Dim conditions As New List(Of String)
        Dim params As New List(Of Object)
        For Each folder As String In g_selectedVideoFolders
            If folder.Contains(EZFP_CATEGORY) Then
                conditions.Add("categoryid = " & getCategoryIdByName(folder.Replace(EZFP_CATEGORY, ""), 0))
            Else
                Dim path As String = addSlash(stripFolderDescriptors(folder))
                If folder.Contains(EZFP_MULTI_FOLDER) Then
                    conditions.Add("fullpath LIKE {" & params.Count & "}")
                    params.Add(path & "%")
                Else
                    conditions.Add("fullpath = {" & params.Count & "}")
                    params.Add(path)
                End If
            End If
        Next
        If conditions.Count = 0 Then Return New List(Of movies)
        Return getVideosBySQLHelper("SELECT * FROM movies WHERE " & String.Join(" OR ", conditions) & getVideoSortParams(), params.ToArray)
    End Function

#End Region

#Region "Single videos"

    ''' <summary>First column of the first row of a movies query as text; "" when there is none.</summary>
    Private Function getMovieValueBySQL(ByVal sql As String, ParamArray parameters() As Object) As String
        Try
            Dim o As Object = getScalarBySQL(sql, parameters)
            If IsNothing(o) OrElse IsDBNull(o) Then Return ""
            Return CStr(o)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>Full path and name of a video; "" when the ID is unknown.</summary>
    Public Function getMovieNameById(ByVal id As Integer) As String
        Return getMovieValueBySQL("SELECT fullpath + filename FROM movies WHERE ID = {0}", id)
    End Function

    ''' <summary>ID of the video with this folder and file name; -1 when it is not in the library.</summary>
    Public Function getMovieIDByName(ByVal fullpath As String, ByVal filename As String) As Integer
        Dim id As String = getMovieValueBySQL("SELECT ID FROM movies WHERE fullpath = {0} AND filename = {1}", fullpath, filename)
        Return If(id.Length > 0, CInt(id), -1)
    End Function

    ''' <summary>A column of a video as text; "fullname" gives its full path and name.</summary>
    Public Function getMovieDataByID(ByVal id As Integer, ByVal column As String) As String
        If LCase(column) = "fullname" Then Return getMovieNameById(id)
        Return getMovieValueBySQL("SELECT " & column & " FROM movies WHERE ID = {0}", id)
    End Function

    ''' <summary>
    ''' A column (or expression, e.g. "(fullpath + filename) as medianame") of a video (mtype 0) or a
    ''' picture (mtype 1) as text.
    ''' </summary>
    Public Function getMediaDataByID(ByVal id As Integer, ByVal column As String, ByVal mtype As Integer, ByVal columnAlias As String) As String
        Dim table As String = If(mtype = 1 OrElse mtype = mediaTypes.picture, "pictures", "movies")
        Return getMovieValueBySQL("SELECT " & column & " FROM " & table & " WHERE ID = {0}", id)
    End Function

    ''' <summary>A column of the video a clip belongs to ("id" gives the video ID, -1 when the clip is unknown).</summary>
    Public Function getMovieDataByChapterID(ByVal chapterID As Integer, ByVal column As String) As String
        Dim v As String = getMovieValueBySQL("SELECT m." & column & " FROM movies m INNER JOIN videoclips c ON m.ID = c.videoid WHERE c.ID = {0}", chapterID)
        If v.Length = 0 AndAlso LCase(column) = "id" Then Return "-1"
        Return v
    End Function

    ''' <summary>Length of a video in seconds as text; "" when unknown.</summary>
    Public Function getVideoDurationByID(ByVal id As Integer) As String
        Return getMovieValueBySQL("SELECT length FROM movies WHERE ID = {0}", id)
    End Function

    ''' <summary>Checksum of a video (mtype mediaTypes.movie) or a picture; defaultValue when there is none.</summary>
    Public Function getChecksumByID(ByVal id As Integer, ByVal mtype As Integer, ByVal defaultValue As String) As String
        Dim table As String = If(mtype = mediaTypes.movie OrElse mtype = 0, "movies", "pictures")
        Dim c As String = getMovieValueBySQL("SELECT checksum FROM " & table & " WHERE ID = {0}", id)
        Return If(c.Length > 0, c, defaultValue)
    End Function

    ''' <summary>
    ''' Hashes the file (MD5, lower case) and stores it as the checksum of its row in tablename
    ''' ("movies" or "pictures") and as the GUID of its keyword rows. Returns "" when the file is
    ''' missing or cannot be read.
    ''' </summary>
    Public Function calculateAndSetCheckSum(ByVal id As Integer, ByVal fullpath As String, ByVal filename As String, ByVal tablename As String, Optional ByVal showStatus As Boolean = False, Optional ByVal bypassKeywordUpdate As Boolean = False) As String
        Dim checksum As String = ""
        Try
            Dim f As String = fullpath & filename
            If File.Exists(f) Then
                If showStatus Then frmMain.displayStatus("Calculating unique identifier: " & filename, False, -1, False)
                checksum = Md5CheckSumByProcess(f)
                If checksum = "" Then checksum = getFileMd5Hash(f)
                If checksum <> "" Then
                    checksum = checksum.ToLower(CultureInfo.InvariantCulture)
                    ExecSQL("UPDATE " & tablename & " SET checksum = {0} WHERE ID = {1}", checksum, id)
                    If Not bypassKeywordUpdate Then
                        ExecSQL("UPDATE keyword SET GUID = {0} WHERE remoteID = {1} AND type = {2}", checksum, id, CInt(If(tablename = "movies", mediaTypes.movie, mediaTypes.picture)))
                    End If
                End If
                If showStatus Then frmMain.displayStatus("", False, -1, False)
            End If
        Catch ex As Exception
        End Try
        Return If(checksum, "")
    End Function

    ''' <summary>
    ''' The file exists. With useCache the answer is kept per file, and recheck asks the disk again
    ''' and updates it (files on a network drive are slow to test for every thumbnail).
    ''' </summary>
    Public Function doesMediaFileExist(ByVal filename As String, ByVal useCache As Boolean, ByVal recheck As Boolean) As Boolean
        If Not useCache Then Return File.Exists(filename)
        Dim exists As Boolean
        SyncLock g_mediaFileExists
            If Not recheck AndAlso g_mediaFileExists.TryGetValue(filename, exists) Then Return exists
        End SyncLock
        exists = File.Exists(filename)
        SyncLock g_mediaFileExists
            g_mediaFileExists(filename) = exists
        End SyncLock
        Return exists
    End Function

    ''' <summary>The video file exists; if not, showMessage tells the user.</summary>
    Public Function doesMovieExist(ByVal filename As String, Optional ByVal showMessage As Boolean = True) As Boolean
        If File.Exists(filename) Then Return True
        If showMessage Then
            frmEZFPMessageBox.showEZFPMsgBox("Video not found:" & vbNewLine & vbNewLine & filename, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads the frame rate of the file and, unless bypassSave, stores it as the video's fps. 0 when
    ''' it cannot be read.
    ''' </summary>
    Public Function doGetVideoFPS(ByVal filename As String, ByVal movieID As Integer, ByVal bypassSave As Boolean) As Double
        Dim fps As Double = 0
        Try
            fps = Val(getMediaInfo(filename, MediaInfoNET.StreamKind.Visual, "FrameRate", 0) & "")
            If fps > 0 AndAlso Not bypassSave Then
                ExecSQL("UPDATE movies SET fps = {0} WHERE ID = {1}", fps, movieID)
            End If
        Catch ex As Exception
            fps = 0
        End Try
        Return fps
    End Function

    ''' <summary>
    ''' Stores the title of a video and shows it in the list and, unless bypassUIUpdate, on the
    ''' page. showMessage confirms it beside the video.
    ''' </summary>
    Public Sub saveVideoTitle(ByVal id As Integer, ByVal fullname As String, ByVal title As String, ByVal bypassUIUpdate As Boolean, ByVal showMessage As Boolean)
        If IsNothing(title) Then title = ""
        title = Mid(title.Trim, 1, 255)
        ExecSQL("UPDATE movies SET title = {0} WHERE ID = {1}", title, id)
        Try
            frmMain.videogrid_doUpdateData(CStr(id), frmMain.videogrid_getIndexById(id, True), "title", title)
            If Not bypassUIUpdate Then frmMain.doUpdateDisplay_VideoNameAndTitle(id, fullname, title)
            If showMessage Then frmMain.doShowEZFPInformationMsg("Title saved", 0, True, CStr(id), False, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rates a video, given by ID or by full path and name, in stars (0, rating.delete, clears the
    ''' rating); the database keeps two per star. The list and the stars on the page follow.
    ''' showPlayerMessage shows the rating in the player; updateFavoriteButton sets the player's
    ''' favourite button when the video plays; refreshPage rebuilds the video page.
    ''' </summary>
    Public Sub setVidRating(ByVal rating As Double, ByVal video As String, Optional ByVal showPlayerMessage As Boolean = False, Optional ByVal updateFavoriteButton As Boolean = False, Optional ByVal refreshPage As Boolean = False)
        Try
            Dim id As Integer
            If IsNumeric(video) Then
                id = CInt(video)
            Else
                id = getMovieIDByName(splitFileAndPath(video, True), splitFileAndPath(video, False))
            End If
            If id < 0 Then Exit Sub

            Dim dbRating As Integer = CInt(Math.Max(0, Math.Min(10, rating * 2)))
            ExecSQL("UPDATE movies SET rating = {0} WHERE ID = {1}", dbRating, id)

            frmMain.videogrid_doUpdateData(CStr(id), frmMain.videogrid_getIndexById(id, True), "rating", dbRating)
            For i As Integer = 1 To 5
                execJSScript(frmMain.WebBrowser1, "$('#t" & id & "_img" & i & ", #d" & id & "_img" & i & "').attr('class', 'ezrating " & getRatingClass(i, dbRating) & "');", False)
            Next

            If showPlayerMessage AndAlso frmEmbeddedWMP.Visible Then
                frmEmbeddedWMP.doShowWMPMessage(If(dbRating = 0, "Rating removed", "Rated " & (dbRating / 2).ToString(CultureInfo.CurrentCulture) & " star" & If(dbRating = 2, "", "s")), -1, False)
            End If
            If updateFavoriteButton AndAlso id = EZFPGlobalMovieID Then
                frmEmbeddedWMP.doUpdateFavoriteButton(dbRating > 0 AndAlso dbRating >= Val(frmSettings.cmboFavRating.Text) * 2)
            End If
            If refreshPage Then remakeVideoPage(True, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes a video off every playlist: its rows by video ID, and with a checksum also the rows
    ''' of the same file under another ID.
    ''' </summary>
    Public Sub doDeleteVideoFromPlaylist(ByVal checksum As String, ByVal id As Integer)
        If Not IsNothing(checksum) AndAlso checksum.Length > 0 Then
            ExecSQL("DELETE videoplaylists WHERE videoid = {0} OR checksum = {1}", id, checksum)
        Else
            ExecSQL("DELETE videoplaylists WHERE videoid = {0}", id)
        End If
    End Sub

#End Region

#Region "Page"

    ''' <summary>
    ''' Takes the display settings of the video pages from frmSettings into g_videoDisplayObject
    ''' and resets the state of the page about to be built (visible items, the page built ahead).
    ''' The first call also reads the layout and checksum settings.
    ''' </summary>
    Public Sub doInitGlobalVideoSettings()
        Static bConfigRead As Boolean = False
        Try
            If Not bConfigRead Then
                bConfigRead = True
                g_UseVideoISOLayout = (getConfigValueByParam("usevidisolayout") = "True")
                bEZFPChecksum = (getConfigValueByParam("ezfpchecksum") = "True")
            End If
            With g_videoDisplayObject
                If Val(frmSettings.txtVidThumbWidth.Text) > 0 Then .thumbWidth = CInt(Val(frmSettings.txtVidThumbWidth.Text))
                If Val(frmSettings.txtVidThumbHeight.Text) > 0 Then .thumbHeight = CInt(Val(frmSettings.txtVidThumbHeight.Text))
                .chkAlwaysShowMediaExtension = frmSettings.chkAlwaysShowMediaExtension.Checked
                .displayVideoTitle = frmSettings.chkDisplayVideoTitle.Checked
                .chkHighlightVideoNotFound = frmSettings.chkHighlightVideoNotFound.Checked
                .chkBypassPortraitVideoThumbnails = frmSettings.chkBypassPortraitVideoThumbnails.Checked
                .continueScroll = frmSettings.chkVidContScroll.Checked
                .chkVideoPageCaching = frmSettings.chkVideoPageCaching.Checked
                .chkGenerateThumbnailInVideoFolder = frmSettings.chkGenerateThumbnailInVideoFolder.Checked
                .rbThumbDirCustom = frmSettings.rbThumbDirCustom.Checked
                .txtThumbName = frmSettings.txtThumbName.Text
                .txtExistingThumb = frmSettings.txtExistingVideoThumbnail.Text
                .bDontRemakeCustomThumbs = frmSettings.chkDontMakeThumbnailsForCustom.Checked
                .watchlater = frmMain.optVidOptions5.Checked
                .lastPageID = -1
                .hasValidCachePage = False
                .pendingScrollAction = False
                .cachedPageColl.Clear()
                .nextVideoPageHTML.Clear()
            End With
            g_VideoTotalVisibleItems = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes the display settings of the video page shown (or of key) the current ones, so the
    ''' thumbnail size and page options act on it. Without key the page kind decides: clips and
    ''' playlists, categories, folders, tag categories or videos.
    ''' </summary>
    Public Sub doToggleVideoDisplaySettings(Optional ByVal key As Integer = 0)
        Dim k As pageDisplaySettingsKey
        If key = pageDisplaySettingsKey.movie Then
            k = pageDisplaySettingsKey.videos
        ElseIf key > 0 Then
            k = CType(key, pageDisplaySettingsKey)
        ElseIf bShowingVideoClips Or bShowingPlaylist Then
            k = pageDisplaySettingsKey.playlists_clips
        Else
            Select Case iVideoPage
                Case 0 : k = pageDisplaySettingsKey.video_categories
                Case 1 : k = pageDisplaySettingsKey.video_folders
                Case 3 : k = pageDisplaySettingsKey.video_tagcategories
                Case Else : k = pageDisplaySettingsKey.videos
            End Select
        End If
        doToggleWebpageDisplaySettings(k)
    End Sub

    ''' <summary>
    ''' Builds the video page shown again from the list in memory: categories, folders or tag
    ''' category page, or the video list. staysamepage keeps the page number (else page 1);
    ''' rememberLastPosition scrolls back to the current video. The clip and playlist views are left
    ''' as they are.
    ''' </summary>
    Public Sub remakeVideoPage(Optional ByVal staysamepage As Boolean = False, Optional ByVal rememberLastPosition As Boolean = False)
        Try
            Select Case iVideoPage
                Case 0
                    frmMain.doGenerateVideoCategoryPage(True)
                Case 1
                    frmMain.doGenerateVideoFolderPage("", If(staysamepage, 0, 1))
                Case 3
                    frmMain.doGenerateVideoTagCategoryPage(-1, If(staysamepage, 0, 1))
                Case Else
                    If bShowingVideoClips Or bShowingPlaylist Then Exit Sub
                    frmMain.doGenerateVideoPage("", If(staysamepage, 0, 1), "", False, False, "", 0, rememberLastPosition)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the settings and, on the video list, the list itself again and rebuilds the page shown
    ''' at the same page and position (after changes to settings, folders or files).
    ''' </summary>
    Public Sub rebuildVideoPage()
        doInitGlobalVideoSettings()
        If iVideoPage = 2 AndAlso Not bShowingVideoClips AndAlso Not bShowingPlaylist Then
            Try
                frmMain.doReloadVideoObject(False, True)
            Catch ex As Exception
            End Try
        End If
        remakeVideoPage(True, True)
    End Sub

    ''' <summary>Tells the user that the library holds no videos yet.</summary>
    Public Sub showNoRecordsMessage()
        frmEZFPMessageBox.showEZFPMsgBox("There are no videos in this library yet." & vbNewLine & vbNewLine & "Add a video folder to get started.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
    End Sub

    ''' <summary>
    ''' Page edits wait while the unique identifiers (checksums) are being calculated; once that run
    ''' has ended the wait is lifted.
    ''' </summary>
    Public Sub doCheckMediaHash()
        If bProcessingUniqueID Then
            frmEZFPMessageBox.showEZFPMsgBox("Unique identifiers are being calculated for your media." & vbNewLine & vbNewLine & "Please try again once this has finished.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
        Else
            g_chkMediaHashExists = False
        End If
    End Sub

    ''' <summary>Shown once per session when the Fps column of the grid is turned on.</summary>
    Public Sub doShowFPSWarning()
        Static bShown As Boolean = False
        If bShown Then Exit Sub
        bShown = True
        frmEZFPMessageBox.showEZFPMsgBox("Frame rates are read from the video files in the background as the rows are shown." & vbNewLine & vbNewLine & "For long lists this can take a while.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
    End Sub

    ''' <summary>Paints the panel behind the video scenes browser in the page colour.</summary>
    Public Sub pnlVideoBack_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            e.Graphics.Clear(ColorTranslator.FromHtml("#" & g_programColors.cPageBackcolor))
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
