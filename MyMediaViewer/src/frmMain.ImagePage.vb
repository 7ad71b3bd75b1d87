' Builds and shows the main form's pictures page. It picks one query from the current navigation
' state: saved search, selected folders, a filter string, favorites, a multi-folder view or a
' single folder. It fills tblPictures and totalPictureCount, then writes a full HTML page with
' embedded scripts to a temp file and loads it into WebBrowser2. A load-more call instead injects
' just the next or previous page's items into the page already showing, through execJSScript, and
' the generated JavaScript calls back into the form through window.external. Several shared flags
' (brefreshPicsPage, bAddToSearchHistory, currentinavData.use, g_SearchImageByID) are read once
' here and then cleared.
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' A page of -1 reuses the last page shown, and an empty path reuses the last path. With
    ''' loadmore, loadmoreType 1 appends the next page to the live document and 2 prepends the
    ''' previous one. genthumbsonly still runs the content generator but writes no page markup.
    ''' refreshTblPicturesOnly stops right after the query and history steps. A tPictureCount above
    ''' -1 seeds totalPictureCount before any query.
    ''' </summary>
    Public Sub doGenerateImagePage(ByVal path As String, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal forceRefresh As Boolean = False, Optional ByVal loadmoreType As Integer = 0, Optional ByVal tPictureCount As Integer = -1, Optional ByVal genthumbsonly As Boolean = False, Optional ByVal refreshTblPicturesOnly As Boolean = False, Optional ByVal isSortEvent As Boolean = False)
        Dim sb As New StringBuilder
        Dim keywordSearchClauses As New StringBuilder
        Dim visualSearchString As New StringBuilder
        Dim slideshowSearchString As New StringBuilder
        Dim cSQL As New StringBuilder
        Dim itable2 As Integer
        Dim xCurrentPage As Integer
        Dim itileCount As Integer
        Dim imagePageCount As Integer
        Dim htmlstring As String
        Dim sPath As String
        Dim bPageHasImages As Boolean = False
        Dim f_strings As String()
        ' One slot for each kind of keyword match built in the search branch: picture ids from
        ' keyword rows, folder paths, category names and folder prefixes. Slot 0 also receives the
        ' not-tagged clause when that search option is chosen. Each non-empty slot later becomes
        ' its own SELECT when the results are combined with UNION.
        Dim sSQL() As String = New String(3) {}
        Dim fsearchtext As String
        Dim filterfield As String
        Dim strFilterKeyword As String
        ' Used only as a counter: it counts slideshow entries in one branch and folder conditions
        ' in another. It is not used as a page number here.
        Dim vSQLPage As Integer
        Dim inversetagFilter As Boolean = False
        Dim imgobj As imagenavigationObj
        Dim snapClass As String
        ' Static locals keep their values between calls, which lets page -1 and an empty path fall
        ' back to the page and folder last shown. Thumbnail-only calls do not update
        ' lastImagePage.
        Static lastImagePath As String
        Static lastImagePage As Integer

        g_isWizardImport = False

        ' During a select-all-in-folders event none of this UI set-up runs, and the rendering
        ' block further down is skipped too. Such a call only runs the query part.
        If gIsSelectAllMediaInFoldersEvent = False Then

            ' Set for the length of the load and cleared near the end of the rendering block.
            bloadingPictures = True
            bEZFPAllowImageRefresh = False

            If frmTagImage.Visible = True Then
                frmTagImage.Close()
            End If

            isImageBlankPage = False

            'terminate category images count process
            doStopCategoryImageCountBackgroundProcess()
            'terminate folder images count process
            doStopFolderImageCountBackgroundProcess()
            'terminate images tags process
            doStopImageTagCountBackgroundProcess()

            ' Thumbnail generation is stopped only for a fresh page. Load-more and thumbnail-only
            ' calls continue the page already showing, so its pending thumbnails keep being
            ' generated.
            If loadmore = False And genthumbsonly = False Then
                'terminate image thumbnail generation process
                doStopImageBackgroundProcess()
            End If

            animateInlineGifs = frmSettings.chkAnimatedGif.Checked

            'reset gbypasskeyboardshortcuts
            g_bypassKeyboardShortcuts = False

            doHideEZFPTooltip()

            ' Per-page selection and view-mode flags are reset here. The favorites flag is set
            ' again further down when the path is SHOWFAVPICS.
            currentPictureID = 0

            currentFolderName = ""

            bViewingImageFavoriteFolders = False
            bViewingImageQuickAccessFolders = False

            bViewingImageFavorites = False

            doToggleWebpageDisplaySettings(pageDisplaySettingsKey.images)

            Dim tImageDisplaySettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.images)

            ' Global image settings and the detail-fields-changed flag are re-initialised only on
            ' a fresh page. A load-more call keeps them, and the flag is consumed later in the
            ' load-more script block.
            If loadmore = False And genthumbsonly = False Then
                ezfpImageDetailFieldsChangedEvent = False
                doInitGlobalImageSettings(tImageDisplaySettings)
            End If

            bshowingPictures = True

            ' A path made of a folder, the word findhere and a file name carries the picture to
            ' focus on. For example "c:\picsfindherea%20b.jpg" leaves path "c:\pics" and
            ' slideshowPicture "a b.jpg". Only the first two parts of the split are used.
            If InStr(1, path, "findhere") <> 0 Then
                f_strings = Split(path, "findhere")
                path = f_strings(0)
                slideshowPicture = f_strings(1)
                slideshowPicture = Replace(slideshowPicture, "%20", " ")
            End If

            ' sPath starts from navData.backurl and defaults to the HOMEPICTURES: marker, which
            ' the title logic later shows as Search Results. Several query branches overwrite it.
            sPath = navData.backurl

            'category id is helpful if we ever want to optimize the filtering
            If sPath = "" Then
                sPath = "HOMEPICTURES:"
            End If
        End If

        'filterpics contains keywords, paths for advanced search
        If tPictureCount > -1 Then
            ' A caller-supplied count overrides the shared total before any query runs. The
            ' queries below receive totalPictureCount, and the code reads it again after each one
            ' to choose its next step.
            totalPictureCount = tPictureCount
        End If

        'image stuff
        If page = -1 Then
            ' -1 means stay on the page last shown. The result still passes through the lower
            ' bound of 1 below, so on a first call (the static starts at 0) -1 becomes page 1.
            page = lastImagePage
        End If

        ' IsNothing guards the very first call, when the static path has never been set.
        If path = "" And Not IsNothing(lastImagePath) Then
            path = lastImagePath
        End If

        If page <= 0 Then
            page = 1
        End If

        If IsNothing(path) Then
            path = ""
        End If

        path = path.Replace("%20", " ")

        ' VB strings have no backslash escapes, so "\\" here is two real backslashes. A UNC path
        ' keeps its leading pair and only the doubled separators after it collapse:
        ' "\\server\\share\\pics" becomes "\\server\share\pics". A local "c:\\pics" becomes
        ' "c:\pics".
        If path.StartsWith("\\") Then
            path = "\\" & path.Substring(2).Replace("\\", "\")
        Else
            path = path.Replace("\\", "\")
        End If

        ' The literal four-character text \x27 is turned back into an apostrophe.
        path = path.Replace("\x27", "'")

        ' When gFolder holds the HASFOLDERS marker it is replaced by the normalised path;
        ' otherwise gFolder is left alone.
        If InStr(gFolder, "HASFOLDERS") > 0 Then
            gFolder = path
        End If
        ' The normalised path is remembered even for thumbnail-only calls, but the page number is
        ' not.
        lastImagePath = path

        If genthumbsonly = False Then
            lastImagePage = page
        End If

        If gIsSelectAllMediaInFoldersEvent = False Then
            ' A search-driven load that is not a forced refresh is marked for search history. The
            ' slideshow branch clears this mark again, and the history step further down uses it
            ' and then resets it.
            If bHasPictureSearchCriteria And forceRefresh = False Then
                bAddToSearchHistory = True
            End If
        End If

        ' The branches below are tried in a fixed order: saved search, selected folders or
        ' select-all, filter string, favorites, multi-folder, then the plain folder. Almost every
        ' query runs only when brefreshPicsPage is True. A call without it reuses the list already
        ' loaded and only recomputes titles and navigation.
        If g_PictureSavedSearch <> "" Then
            doClearNavigationImageDataCache(False)
            If brefreshPicsPage = True Then
                loadPictureSavedSearch(totalPictureCount, 0, 0, g_PictureSavedSearch)
            End If
            ' The token {EZFPLASTPICSEARCH} is shown as Last Search, and any other saved-search
            ' name is used as the path and later as the page title. Clearing lastfolder and sPath
            ' keeps the title logic from treating this as a folder.
            path = IIf(g_PictureSavedSearch = "{EZFPLASTPICSEARCH}", "Last Search", g_PictureSavedSearch)
            navData.lastfolder = ""
            sPath = ""
        ElseIf bShowAllImagesInFolders = True Or gIsSelectAllMediaInFoldersEvent = True Then
            If brefreshPicsPage = True Or gIsSelectAllMediaInFoldersEvent = True Then
                ' When g_slideshowParams.cmd is 7, the id of g_slideshowParams.category is passed
                ' as an extra argument. Any other value queries with getImageFolderSQL alone.
                Select Case g_slideshowParams.cmd
                    Case 7
                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, getImageFolderSQL(), getCategoryIdByName(g_slideshowParams.category, 1))
                    Case Else
                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, getImageFolderSQL())
                End Select
            End If
        ElseIf filterpics <> "" Then
            ' The auto-refresh worker is asked to cancel only if it is running and not already
            ' cancelling. The query below does not wait for it to stop.
            If bgwAutoRefreshPictures.IsBusy = True And bgwAutoRefreshPictures.CancellationPending = False Then
                bgwAutoRefreshPictures.CancelAsync()
            End If
            'category and filename provided when user clicks from tag dropdown filter results
            If InStr(filterpics, "PATH:") > 0 Then
                ' PATH: is tested before CATEGORY: because the path form also contains CATEGORY:.
                ' For example "CATEGORY:Trips:PATH:c:/pics/a###*.jpg" becomes
                ' "CATEGORY:Trips###c:\pics\a###*.jpg". It splits into three parts giving category
                ' Trips, folder c:\pics\a and the filename pattern.
                filterpics = filterpics.Replace("/", "\")
                f_strings = Split(Replace(filterpics, ":PATH:", "###"), "###")
                f_strings(0) = Replace(f_strings(0), "CATEGORY:", "")
                If brefreshPicsPage = True Then
                    ' fullpath is matched exactly and the file name with LIKE, with * turned into
                    ' %. The category is not part of this query; it becomes lastfolder and sPath
                    ' for the title.
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0} AND filename LIKE {1}", f_strings(1), Replace(f_strings(2), "*", "%"))
                End If
                path = f_strings(2)
                navData.lastfolder = f_strings(0)
                sPath = f_strings(0)
            ElseIf InStr(filterpics, "CATEGORY:") > 0 Then
                ' Here the text is CATEGORY:name###pattern. The category name is converted to an
                ' id for the query, and * in the pattern becomes %, so "CATEGORY:Trips###img*"
                ' matches file names LIKE img%.
                f_strings = Split(Replace(filterpics, "CATEGORY:", ""), "###")
                If brefreshPicsPage = True Then
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " categoryid = {0} AND filename LIKE {1}", getCategoryIdByName(f_strings(0), 1), Replace(f_strings(1), "*", "%"))
                End If
                path = f_strings(1)
                navData.lastfolder = f_strings(0)
                sPath = f_strings(0)
            ElseIf InStr(filterpics, "SLIDESHOW") > 0 Then
                ' The slideshow list is joined into a comma-separated string and handed to
                ' hasKeywordData. The query then reads pictures joined to tmp_keyword on the
                ' picture id. When g_SlideshowPics is empty, hasKeywordData is skipped and the
                ' join reads tmp_keyword as it already stands.
                slideshowSearchString.Clear()
                visualSearchString.Clear()
                vSQLPage = 1
                If brefreshPicsPage = True Then
                    If g_SlideshowPics.Count > 0 Then
                        For Each slideshowpic In g_SlideshowPics
                            If slideshowSearchString.Length > 0 Then
                                slideshowSearchString.Append(",")
                            End If
                            slideshowSearchString.Append(slideshowpic)
                            vSQLPage += 1
                        Next
                        hasKeywordData(slideshowSearchString.ToString, False, 1)
                    End If
                    bAddToSearchHistory = False
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures INNER JOIN tmp_keyword t1 ON pictures.id = t1.tmpkeyword")
                End If
                ' Slideshow mode is switched off, and the page shows under the fixed name
                ' Slideshow Images with no folder context.
                bSlideShowOn = False
                path = "Slideshow Images"
                navData.lastfolder = ""
                sPath = ""
            ElseIf InStr(filterpics, "SEARCHFILTER") > 0 Then
                ' A pending single-image lookup wins over the full search and is consumed here by
                ' resetting g_SearchImageByID to -1. Unlike the other queries it runs whatever
                ' value brefreshPicsPage holds.
                If g_SearchImageByID > -1 Then
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE ID = {0}", g_SearchImageByID)

                    g_SearchImageByID = -1
                ElseIf brefreshPicsPage = True And gIsNavigationHistoryEvent = False And gIsNavigationRecentSearchEvent = False Then

                    ' History and recent-search navigation skip rebuilding the search and keep the
                    ' current tblPictures. The four sSQL slots are cleared first because each is
                    ' later tested for emptiness to decide which UNION parts exist.
                    vSQLPage = -1
                    For itable2 = 0 To 3
                        sSQL(itable2) = ""
                    Next
                    ' With this option cSQL is already non-empty before the keyword block, so that
                    ' whole block is skipped. The only condition is then pictures that no type 3
                    ' keyword row points at.
                    If VideoSearch.rbSearchPicCriteria4.Checked = True Then
                        cSQL.Append(" ID NOT IN (SELECT remoteid FROM keyword WHERE type = " & 3 & ")")
                        sSQL(0) = " ID NOT IN (SELECT remoteid FROM keyword WHERE type = " & 3 & ")"
                    End If
                    If g_pictureSearchKeywords.Count > 0 Or piccheckedtags.Count > 0 Then
                        If cSQL.ToString = "" Then
                            ' cSQL is opened here and closed at the end of the block even when no
                            ' keyword kind matches, so it is never empty afterwards. An unmatched
                            ' search therefore reaches the cSQL branch below with all four sSQL
                            ' slots empty.
                            cSQL.Append(" (")
                            Dim stringArrayKeywords As New StringBuilder
                            Dim keywordStringArray As New StringBuilder
                            Dim keywordwhereKeyword As Boolean = False
                            Dim JoinStr As String
                            Dim JoinStrParen As String
                            Dim fKeywords As List(Of String)
                            ' Keywords fall into two groups. Keys marked with EZFP_EXCLUDE_TAG
                            ' become NOT LIKE tests, always joined by AND. The rest become LIKE
                            ' tests, joined by OR when criteria option 1 or 3 is chosen and by AND
                            ' otherwise.
                            If g_pictureSearchKeywords.Count > 0 Then
                                For Each KeyValue As KeyValuePair(Of String, String) In g_pictureSearchKeywords
                                    If KeyValue.Key.Contains(EZFP_EXCLUDE_TAG) Then
                                        If keywordStringArray.Length > 0 Then
                                            keywordStringArray.Append(" AND ")
                                        End If
                                        ' The key is escaped for LIKE, then its single quotes are
                                        ' doubled for the SQL literal, then the marker is removed.
                                        ' Excluded and exact keys are wrapped in double quotes, so
                                        ' an exact-marked cat gives keytags LIKE '%"cat"%'. That
                                        ' matches only where keytags holds "cat" inside double
                                        ' quotes, not any text containing cat.
                                        keywordStringArray.Append(" keytags NOT LIKE '%""" & Replace(Replace(escapeLikePattern(KeyValue.Key), "'", "''"), EZFP_EXCLUDE_TAG, "") & """%' ESCAPE '!' ")
                                    Else
                                        If stringArrayKeywords.Length > 0 Then
                                            If VideoSearch.rbSearchPicCriteria1.Checked Or VideoSearch.rbSearchPicCriteria3.Checked Then
                                                stringArrayKeywords.Append(" OR ")
                                            Else
                                                stringArrayKeywords.Append(" AND ")
                                            End If
                                        End If
                                        'test for exact match tag
                                        If KeyValue.Key.Contains(EZFP_EXACT_TAG) Then
                                            stringArrayKeywords.Append(" keytags LIKE '%""" & Replace(Replace(escapeLikePattern(KeyValue.Key), "'", "''"), EZFP_EXACT_TAG, "") & """%' ESCAPE '!' ")
                                        Else
                                            ' A plain key matches anywhere in keytags. ESCAPE '!'
                                            ' declares ! as the escape character of the LIKE
                                            ' pattern.
                                            stringArrayKeywords.Append(" keytags LIKE '%" & Replace(escapeLikePattern(KeyValue.Key), "'", "''") & "%' ESCAPE '!' ")
                                        End If
                                    End If
                                Next
                            End If

                            ' Tags checked in the tag menu join the same group. They are joined
                            ' with OR when ANYOfTheseTagsToolStripMenuItem is checked and with AND
                            ' otherwise, whatever the search form option says.
                            If piccheckedtags.Count > 0 Then
                                For Each istatus2 In piccheckedtags
                                    If stringArrayKeywords.Length > 0 Then
                                        If ANYOfTheseTagsToolStripMenuItem.Checked = True Then
                                            stringArrayKeywords.Append(" OR ")
                                        Else
                                            stringArrayKeywords.Append(" AND ")
                                        End If
                                    End If
                                    stringArrayKeywords.Append(" keytags LIKE '%" & Replace(escapeLikePattern(istatus2), "'", "''") & "%' ESCAPE '!' ")
                                Next
                            End If

                            ' For example, include keys cat and dog joined by OR plus an excluded
                            ' key x give ( keytags LIKE '%cat%' ... OR keytags LIKE '%dog%' ... )
                            ' AND ( keytags NOT LIKE '%"x"%' ... ). With only exclusions, the NOT
                            ' LIKE list stands alone without the outer group.
                            If stringArrayKeywords.Length > 0 Then
                                stringArrayKeywords.Insert(0, "(", 1)
                                stringArrayKeywords.Append(") ")
                            End If
                            If keywordStringArray.Length > 0 Then
                                If stringArrayKeywords.Length > 0 Then
                                    stringArrayKeywords.Append(" AND (")
                                    stringArrayKeywords.Append(keywordStringArray.ToString)
                                    stringArrayKeywords.Append(" ) ")
                                Else
                                    stringArrayKeywords.Append(keywordStringArray.ToString)
                                End If
                            End If
                            'tags
                            JoinStr = ""
                            JoinStrParen = ""
                            ' Each of the four probes asks whether any keyword row of one type
                            ' matches the combined condition; ElementAtOrDefault gives 0 when no
                            ' row comes back. Only then is a subquery added for that type, so cSQL
                            ' becomes up to four alternatives joined by OR. The same condition is
                            ' also stored alone in its sSQL slot for the UNION form.
                            ' keywordwhereKeyword records whether an OR is needed before the next
                            ' alternative.
                            If db.ExecuteStoreQuery(Of Integer)("SELECT 1 WHERE EXISTS (SELECT top (1) * FROM keyword WHERE type = " & 3 & " AND (" & stringArrayKeywords.ToString & "))").ElementAtOrDefault(0) > 0 Then
                                ' Type 3 rows are matched to pictures by comparing remoteid with
                                ' the picture ID. JoinStrParen stays empty throughout.
                                JoinStr = " ID " & JoinStrParen & " IN (SELECT remoteid FROM keyword WHERE type = " & 3 & " AND "
                                cSQL.Append(JoinStr)
                                cSQL.Append("(" & stringArrayKeywords.ToString & ")")
                                cSQL.Append(")")
                                sSQL(0) = JoinStr
                                sSQL(0) += "(" & stringArrayKeywords.ToString & ")"
                                sSQL(0) += ")"
                                keywordwhereKeyword = True
                            End If

                            'images
                            If db.ExecuteStoreQuery(Of Integer)("SELECT 1 WHERE EXISTS (SELECT top (1) * FROM keyword WHERE type = " & 10 & " AND (" & stringArrayKeywords.ToString & "))").ElementAtOrDefault(0) > 0 Then
                                If keywordwhereKeyword Then
                                    cSQL.Append(" OR ")
                                End If
                                ' Type 10 rows hold a folder path behind the EZFP_CONTENT_FOLDER
                                ' prefix. replace strips the prefix so the rest can be compared
                                ' exactly with fullpath.
                                JoinStr = " fullpath " & JoinStrParen & " IN (SELECT DISTINCT replace(keyword,'" & EZFP_CONTENT_FOLDER & "','') FROM keyword WHERE type = " & 10 & " AND "
                                cSQL.Append(JoinStr)
                                cSQL.Append("(" & stringArrayKeywords.ToString & ")")
                                cSQL.Append(")")
                                sSQL(1) = JoinStr
                                sSQL(1) += "(" & stringArrayKeywords.ToString & ")"
                                sSQL(1) += ")"
                                keywordwhereKeyword = True
                            End If

                            'categories
                            If db.ExecuteStoreQuery(Of Integer)("SELECT 1 WHERE EXISTS (SELECT top (1) * FROM keyword WHERE type = " & 11 & " AND (" & stringArrayKeywords.ToString & "))").ElementAtOrDefault(0) > 0 Then
                                If keywordwhereKeyword Then
                                    cSQL.Append(" OR ")
                                End If
                                ' Type 11 rows name a category behind the EZFP_CONTENT_CATEGORY
                                ' prefix. The stripped name is looked up among categories with
                                ' mtype 1, and the picture's categoryid must be one of those ids.
                                ' This nested subquery needs two closing parentheses.
                                JoinStr = " categoryid " & JoinStrParen & " IN (SELECT id FROM categories WHERE mtype = 1 AND category IN (SELECT DISTINCT replace(keyword,'" & EZFP_CONTENT_CATEGORY & "','') FROM keyword WHERE type = " & 11 & " AND "
                                cSQL.Append(JoinStr)
                                cSQL.Append("(" & stringArrayKeywords.ToString & ")")
                                cSQL.Append("))")
                                sSQL(2) = JoinStr
                                sSQL(2) += "(" & stringArrayKeywords.ToString & ")"
                                sSQL(2) += "))"
                                keywordwhereKeyword = True
                            End If

                            'multifolder select
                            If db.ExecuteStoreQuery(Of Integer)("SELECT 1 WHERE EXISTS (SELECT top (1) * FROM keyword WHERE type = " & 12 & " AND (" & stringArrayKeywords.ToString & "))").ElementAtOrDefault(0) > 0 Then
                                ' vSQLPage counts the folders added so far, so OR goes
                                ' between folder conditions but not before the first. For
                                ' example, folders c:\a and c:\b give "( fullpath LIKE 'c:\a%'
                                ' OR fullpath LIKE 'c:\b%')".
                                vSQLPage = 0
                                If keywordwhereKeyword Then
                                    cSQL.Append(" OR ")
                                End If
                                cSQL.Append("(")
                                sSQL(3) = "("
                                ' Type 12 rows are read out in full here rather than used as a
                                ' subquery. Each stripped value becomes a prefix test fullpath
                                ' LIKE 'value%' with its single quotes doubled, so every picture
                                ' under that folder and its subfolders matches.
                                fKeywords = db.ExecuteStoreQuery(Of String)("SELECT DISTINCT replace(keyword,'" & EZFP_CONTENT_MULTIPLEFOLDERS & "','') FROM keyword WHERE type = " & 12 & " AND (" & stringArrayKeywords.ToString & ")").ToList
                                For Each folderpath As String In fKeywords
                                    If vSQLPage > 0 Then
                                        cSQL.Append(" OR ")
                                        sSQL(3) += " OR "
                                    End If
                                    cSQL.Append(" fullpath " & JoinStrParen & " LIKE ")
                                    cSQL.Append("'" & folderpath.Replace("'", "''") & "%'")
                                    sSQL(3) += " fullpath " & JoinStrParen & " LIKE "
                                    sSQL(3) += "'" & folderpath.Replace("'", "''") & "%'"
                                    vSQLPage += 1
                                Next
                                cSQL.Append(")")
                                sSQL(3) += ")"
                                keywordwhereKeyword = True
                            End If

                            ' No keyword kind matched. inversetagFilter tells the combining step
                            ' below that only keywordSearchJoin can still produce a query.
                            If sSQL(0).Length = 0 And sSQL(1).Length = 0 And sSQL(2).Length = 0 And sSQL(3).Length = 0 Then
                                inversetagFilter = True
                            End If
                            cSQL.Append(")")
                        End If
                    End If
                    keywordSearchClauses.Append(Trim(visualSearchString.ToString))
                    keywordSearchClauses.Append(" ")
                    keywordSearchClauses.Append(slideshowSearchString.ToString)
                    keywordSearchClauses.Append(" ")

                    ' Each optional filter below adds one condition, preceded by AND when
                    ' something is already there. The result feeds gImageSearchAdditionalParams
                    ' and the final WHERE text.
                    strFilterKeyword = ""

                    'date filter
                    If VideoSearch.chkPictureDate.Checked = True Then
                        ' With = the chosen day becomes a half-open range: filedate on or after
                        ' that day and before the next, so any time of day matches. Other
                        ' operators compare against the date alone.
                        Dim lnewdate As Date = VideoSearch.dtpPictureDate.Value
                        If VideoSearch.cmbPictureDate.Text = "=" Then
                            If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                            strFilterKeyword += " (filedate >= '" & lnewdate.Date & "' AND filedate < '" & lnewdate.Date.AddDays(1) & "') "
                        Else
                            If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                            strFilterKeyword += " filedate " & VideoSearch.cmbPictureDate.Text & " '" & lnewdate.Date & "' "
                        End If
                    End If

                    'filesize
                    If VideoSearch.chkPictureFilesize.Checked = True Then
                        If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                        ' The number entered is multiplied by 1000 before the comparison, so 250
                        ' with > gives filesize > 250000.
                        strFilterKeyword += " filesize " & VideoSearch.cmbPictureFilesize.Text & " " & VideoSearch.nPictureFilesize.Value * 1000 & " "
                    End If

                    'height
                    If VideoSearch.chkPictureHeight.Checked = True And VideoSearch.nPictureHeight.Text.Trim.Length > 0 Then
                        ' Height and width take part only when their box has text. The operator
                        ' comes straight from the combo text.
                        If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                        strFilterKeyword += " height " & VideoSearch.cmbPictureHeight.Text & " " & VideoSearch.nPictureHeight.Text & " "
                    End If

                    'width
                    If VideoSearch.chkPictureWidth.Checked = True And VideoSearch.nPictureWidth.Text.Trim.Length > 0 Then
                        If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                        strFilterKeyword += " width " & VideoSearch.cmbPictureWidth.Text & " " & VideoSearch.nPictureWidth.Text & " "
                    End If

                    'type
                    If VideoSearch.chkPictureType.Checked = True And VideoSearch.cmbPictureType.Text.Trim.Length > 0 Then
                        If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                        ' Only the end of the file name is tested: type jpg gives filename like
                        ' '%.jpg'.
                        strFilterKeyword += " filename like '%." & VideoSearch.cmbPictureType.Text.Replace("'", "''") & "' "
                    End If

                    'rating
                    If VideoSearch.chkPictureRating.Checked = True AndAlso VideoSearch.PicSearchStarRating <> "" Then
                        ' The rating condition needs a non-empty star value. AndAlso skips reading
                        ' it when the box is unchecked.
                        If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                        strFilterKeyword += " rating " & VideoSearch.cmbPicRatingOp.Text & " " & VideoSearch.PicSearchStarRating & " "
                    End If

                    If VideoSearch.chkImageOrientation.Checked = True Then
                        ' Square images count as landscape, since equal sides pass height <=
                        ' width. Any other combo text adds nothing.
                        Select Case VideoSearch.cmbImageOrientation.Text
                            Case "Portrait"
                                If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                                strFilterKeyword += " height > width "
                            Case "Landscape"
                                If strFilterKeyword.Length > 0 Then strFilterKeyword += " AND "
                                strFilterKeyword += " height <= width "
                        End Select
                    End If

                    If strFilterKeyword.Length > 0 Then
                        ' Stored with a leading AND so it can follow another condition.
                        gImageSearchAdditionalParams = "AND " & strFilterKeyword
                    End If

                    fsearchtext = Trim(keywordSearchClauses.ToString)
                    ' Mid is 1-based, so Mid(text, 4) on "AND rating > 3" returns " rating > 3"
                    ' and drops the leading AND. A leading OR is removed the same way with
                    ' Mid(text, 3).
                    If UCase(Mid(fsearchtext, 1, 4)) = "AND " Then
                        fsearchtext = Mid(fsearchtext, 4)
                    End If

                    If UCase(Mid(fsearchtext, 1, 3)) = "OR " Then
                        fsearchtext = Mid(fsearchtext, 3)
                    End If

                    If cSQL.ToString <> "" Then
                        ' cSQL is emptied and reused to assemble the final SQL text. The keyword
                        ' conditions live on in the sSQL slots.
                        cSQL.Clear()
                        filterfield = ""
                        ' filterfield merges the quick filter, the category-and-path filter and
                        ' the optional filters into one condition.
                        If g_QuickImagefilter.Trim.Length > 0 Then
                            filterfield += " " & g_QuickImagefilter & " "
                        End If
                        If filterImagesByCategoryAndPath.Trim.Length > 0 Then
                            filterfield = filterfield & " " & filterImagesByCategoryAndPath & " "
                        End If

                        If strFilterKeyword.Trim.Length > 0 Then
                            If filterfield.Length > 0 Then
                                filterfield += " AND "
                            End If
                            filterfield += " " & strFilterKeyword & " "
                        End If

                        ' Collapses doubled ANDs left by empty pieces, widest gap first. "a AND
                        ' AND b" with four spaces becomes "a AND b", and counting down from four
                        ' to one covers every gap width up to four.
                        For itable2 = 4 To 1 Step -1
                            filterfield = filterfield.Replace("AND" & Space(itable2) & "AND", "AND")
                        Next

                        keywordSearchJoin = keywordSearchJoin.Trim

                        filterfield = filterfield.Trim
                        If filterfield.Length > 0 Then
                            ' Mid from Len - 2 reads the last three characters, so a trailing AND
                            ' is cut: "size > 5 AND" becomes "size > 5". The OR test reads the
                            ' last two characters.
                            If UCase(Mid(filterfield, Len(filterfield) - 2)) = "AND" Then
                                filterfield = Trim(Mid(filterfield, 1, Len(filterfield) - 3))
                            End If
                            If UCase(Mid(filterfield, Len(filterfield) - 1)) = "OR" Then
                                filterfield = Trim(Mid(filterfield, 1, Len(filterfield) - 2))
                            End If
                        End If

                        'UNION removes duplicates
                        'if keyword search then join is more efficient
                        Dim bsearchUnion As Boolean = (keywordSearchJoin.Length > 0 And (VideoSearch.chkPictureSearchUnion.Checked And VideoSearch.rbSearchPicCriteria3.Checked = False))
                        ' VB's And binds tighter than Or, so this reads (a join exists And no
                        ' keyword kind matched) Or bsearchUnion. bsearchUnion itself needs a join,
                        ' the union checkbox checked, and criteria option 3 not chosen.
                        If keywordSearchJoin.Length > 0 And inversetagFilter = True Or bsearchUnion Then

                            ' A join that already contains INNER JOIN gets its own WHERE.
                            ' Otherwise the join text is expected to end in a condition, so when
                            ' filterfield is empty a dangling AND or OR at its end is trimmed
                            ' first.
                            If keywordSearchJoin.Contains("INNER JOIN") Then
                                cSQL.Append("SELECT pictures.* FROM pictures " & keywordSearchJoin & IIf(filterfield.Length > 0, " WHERE " & filterfield, ""))
                            Else
                                If filterfield.Length = 0 Then
                                    If UCase(Mid(keywordSearchJoin, Len(keywordSearchJoin) - 2)) = "AND" Then
                                        keywordSearchJoin = Trim(Mid(keywordSearchJoin, 1, Len(keywordSearchJoin) - 3))
                                    End If
                                    If UCase(Mid(keywordSearchJoin, Len(keywordSearchJoin) - 1)) = "OR" Then
                                        keywordSearchJoin = Trim(Mid(keywordSearchJoin, 1, Len(keywordSearchJoin) - 2))
                                    End If
                                End If
                                cSQL.Append("SELECT * FROM pictures " & keywordSearchJoin & " " & filterfield)
                            End If

                        End If

                        ' Each non-empty sSQL slot becomes its own SELECT, joined to the others by
                        ' UNION. In union mode each part filters with WHERE plus filterfield;
                        ' otherwise the keywordSearchJoin text comes first. With
                        ' g_searchFlagOption 3 the parts select only ID, which the outer query
                        ' below turns into an exclusion.
                        For itable2 = 0 To 3
                            If sSQL(itable2) <> "" Then
                                If cSQL.Length > 0 Then cSQL.Append(" UNION ")
                                If bsearchUnion Then
                                    cSQL.Append("SELECT * FROM pictures WHERE (" & sSQL(itable2) & ") " & IIf(filterfield.Length > 0, "AND " & filterfield, ""))
                                Else
                                    If keywordSearchJoin.Contains("INNER JOIN") Then
                                        cSQL.Append("SELECT * FROM pictures " & keywordSearchJoin & " WHERE  (" & sSQL(itable2) & ") " & IIf(filterfield.Length > 0, "AND " & filterfield, ""))
                                    Else
                                        cSQL.Append("SELECT " & If(g_searchFlagOption = 3, "ID", "*") & " FROM pictures " & IIf(keywordSearchJoin.Trim.Length = 0, " WHERE ", keywordSearchJoin) & " (" & sSQL(itable2) & ") " & IIf(filterfield.Length > 0, "AND " & filterfield, ""))
                                    End If
                                End If
                            End If
                        Next
                        ' Nothing produced SQL; this happens when no keyword kind matched and
                        ' there is no join. The page then shows no results and the total is forced
                        ' to 0.
                        If cSQL.ToString.Length = 0 Then
                            totalPictureCount = 0
                            EZFPCurrentMediaInfo_Images.Clear()
                        Else
                            If brefreshPicsPage = True Then
                                ' With g_searchFlagOption 3 the combined query is wrapped as
                                ' SELECT * FROM pictures WHERE ID NOT IN (...), so the page lists
                                ' the pictures the search did not match.
                                tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, If(g_searchFlagOption = 3, "SELECT * FROM pictures WHERE ID NOT IN (", "") & cSQL.ToString & If(g_searchFlagOption = 3, ")", ""))
                            End If
                        End If
                    Else
                        ' This case has no keyword conditions, free text, optional filters or
                        ' category-and-path filter. A bare keywordSearchJoin then runs with only
                        ' the quick filter. With nothing at all, the category page is raised
                        ' instead and the method returns at once.
                        If Trim(cSQL.ToString) = "" And Trim(fsearchtext) = "" And Trim(strFilterKeyword) = "" And Trim(filterImagesByCategoryAndPath) = "" Then
                            If keywordSearchJoin.Length > 0 Then
                                If brefreshPicsPage = True Then
                                    If keywordSearchJoin.IndexOf("INNER JOIN") > 0 Then
                                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & keywordSearchJoin & IIf(g_QuickImagefilter.Trim.Length > 0, " WHERE " & g_QuickImagefilter, ""))
                                    Else
                                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & keywordSearchJoin & IIf(g_QuickImagefilter.Trim.Length > 0, " " & g_QuickImagefilter, ""))
                                    End If

                                End If
                            Else
                                doRaiseImageCategoryPageEvent(False)
                                Exit Sub
                            End If
                        ElseIf fsearchtext <> "" Then
                            If brefreshPicsPage = True Then
                                If keywordSearchJoin.IndexOf("INNER JOIN") > 0 Then

                                    ' The WHERE text is concatenated from pieces that may each be
                                    ' empty. The connecting ANDs are added only when the
                                    ' neighbouring piece has text.
                                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & keywordSearchJoin & " WHERE " & g_QuickImagefilter & " " & filterImagesByCategoryAndPath & IIf(filterImagesByCategoryAndPath.Trim.Length > 0, " AND ", "") & " " & fsearchtext & IIf(strFilterKeyword.Trim.Length > 0, " AND ", "") & strFilterKeyword & " ")

                                Else
                                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & IIf(keywordSearchJoin.Trim.Length > 0, keywordSearchJoin & " " & g_QuickImagefilter, " WHERE " & g_QuickImagefilter) & " " & filterImagesByCategoryAndPath & IIf(filterImagesByCategoryAndPath.Trim.Length > 0, " AND ", "") & " " & fsearchtext & IIf(strFilterKeyword.Trim.Length > 0, " AND ", "") & strFilterKeyword & " ")
                                End If
                            End If

                        Else
                            If brefreshPicsPage = True Then
                                If keywordSearchJoin.IndexOf("INNER JOIN") > 0 Then
                                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & keywordSearchJoin & " WHERE " & g_QuickImagefilter & " " & filterImagesByCategoryAndPath & IIf(filterImagesByCategoryAndPath.Trim.Length > 0, " AND ", "") & " " & strFilterKeyword)
                                Else
                                    Dim testFlag As Boolean = False
                                    ' The union form is used only when the category-and-path
                                    ' filter is set, filterImagesByCategoryAndPathUnion holds more
                                    ' than one entry, and the bypass setting is off. Each entry
                                    ' then gets its own SELECT with the quick filter and optional
                                    ' filters, cleaned by stripAndOrFromSQL. Two entries A and B
                                    ' give SELECT ... A AND x UNION SELECT ... B AND x.
                                    If filterImagesByCategoryAndPath.Trim.Length > 0 Then
                                        'if extra filter exists use union to cast a much wider net (less filtering overall)
                                        If Not IsNothing(filterImagesByCategoryAndPathUnion) Then
                                            If filterImagesByCategoryAndPathUnion.Count > 1 Then
                                                If frmSettings.chkBypassUnionSQL.Checked = False Then
                                                    testFlag = True
                                                End If
                                            End If
                                        End If
                                    End If
                                    If testFlag Then
                                        Dim sqlunion As String = ""
                                        For Each sResult In filterImagesByCategoryAndPathUnion
                                            If sqlunion.Trim.Length > 0 Then
                                                sqlunion += " UNION "
                                            End If
                                            sqlunion += stripAndOrFromSQL("SELECT * FROM pictures " & IIf(keywordSearchJoin.Trim.Length > 0, keywordSearchJoin & " " & g_QuickImagefilter, " WHERE " & g_QuickImagefilter) & " " & sResult & " AND " & " " & strFilterKeyword)
                                        Next

                                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, sqlunion)
                                    Else
                                        tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures " & IIf(keywordSearchJoin.Trim.Length > 0, keywordSearchJoin & " " & g_QuickImagefilter, " WHERE " & g_QuickImagefilter) & " " & filterImagesByCategoryAndPath & IIf(filterImagesByCategoryAndPath.Trim.Length > 0, " AND ", "") & " " & strFilterKeyword)
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If

                ' Every search-filter load, history navigation included, ends with this fixed
                ' path, which the title logic shows as Search Results. The search form is closed
                ' if it is open.
                path = "Filtered Search"

                navData.lastfolder = ""
                sPath = ""

                If VideoSearch.Visible = True Then
                    VideoSearch.Close()
                End If

            Else
                ' For ALL: the text after the first ### is a filename pattern applied across all
                ' folders, with * turned into %. "ALL:###*.png" searches filename LIKE '%.png'.
                f_strings = Split(Replace(filterpics, "ALL:", ""), "###")
                If brefreshPicsPage = True Then
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " filename LIKE {0}", Replace(f_strings(1), "*", "%"))
                End If
                path = f_strings(1)
                navData.lastfolder = ""
                sPath = ""
            End If
        ElseIf path = "SHOWFAVPICS" Then
            ' Favorites use the same cancel-if-running rule for the auto-refresh worker. The
            ' rating threshold is the combo text times two, so a setting of 4 lists pictures with
            ' rating >= 8.
            If bgwAutoRefreshPictures.IsBusy = True And bgwAutoRefreshPictures.CancellationPending = False Then
                bgwAutoRefreshPictures.CancelAsync()
            End If
            bViewingImageFavorites = True
            If brefreshPicsPage = True Then
                tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " rating >= " & frmSettings.cmboPicFavRating.Text * 2 & "")
            End If
        ElseIf multiFolderShowAllImages Then
            If brefreshPicsPage = True Then
                ' Multi-folder show-all matches the category and every fullpath that starts with
                ' the lower-cased path, so subfolders are included.
                tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " categoryid = {0} and fullpath like {1}", getCategoryIdByName(gCategory, 1), LCase(path) & "%")
            End If
        Else
            If brefreshPicsPage = True Then

                'standard picture folder
                'This section is used by favorite and quick access folders so it is deceiving.  If a user selects a folder
                'from the tagged dropdown menu whose category matches a favorite folder name the category is left out.
                If currentinavData.category <> EZFP_FAVORITE_FOLDERS And currentinavData.category <> EZFP_QUICKACCESS_FOLDERS Then
                    ' The category id comes from currentinavData.category. For the favorite and
                    ' quick-access pseudo-categories only fullpath is matched.
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0} AND categoryid = {1}", LCase(path), getCategoryIdByName(currentinavData.category, 1))
                Else
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0}", LCase(path))
                End If
                ' A forced refresh rescans the folder through autoRefreshPicturesByPath and then
                ' queries again. The arguments depend on what is known. Favorites and quick access
                ' pass the nav data. An empty regular folder passes the first stored root folder,
                ' fetched with getFolderRootPath when none is stored yet. A folder with pictures
                ' passes rootpath and fullpath from its first row.
                If forceRefresh = True And gIsSelectAllMediaInFoldersEvent = False Then
                    If totalPictureCount <= 0 Then
                        If currentinavData.category = EZFP_FAVORITE_FOLDERS Or currentinavData.category = EZFP_QUICKACCESS_FOLDERS Then
                            autoRefreshPicturesByPath(navData.backurl, navData.key, navData.key, False, -1)
                        Else
                            If l_pictureFolderInfo.totalRootFolders.Count = 0 Then
                                l_pictureFolderInfo.totalRootFolders.Add(getFolderRootPath(navData.key, currentinavData.category))
                            End If
                            autoRefreshPicturesByPath(currentinavData.category, l_pictureFolderInfo.totalRootFolders.Item(0).ToString, navData.key, False, -1)
                        End If
                    Else 'grab the first folder within the current context to get rootpath data
                        autoRefreshPicturesByPath(currentinavData.category, tblPictures(0).rootpath, tblPictures(0).fullpath, False, -1)
                    End If
                    ' The count is reset before querying again, so the test after it reflects only
                    ' this query. This query leaves out the quick filter. If it still finds
                    ' nothing and getFolderImagePath reports pictures, the folder is queried once
                    ' more with the quick filter applied.
                    totalPictureCount = 0
                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE fullpath = {0}", LCase(path))

                    If totalPictureCount <= 0 Then
                        If getFolderImagePath(path) > 0 Then
                            tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0}", LCase(path))
                        End If
                    End If
                    pictureDimensionsCompleted.Clear()
                ElseIf totalPictureCount <= 0 And g_QuickImagefilter.Length <= 0 Then
                    ' When search keywords are present, an empty folder is not checked on disk.
                    ' GoTo jumps to the label at the end of the method, past all rendering and
                    ' every flag reset below.
                    If g_pictureSearchKeywords.Count > 0 Then GoTo skipDirCheck

                    'no filters, no pictures let's check the directory
                    'if currentinavData.isrootfolder is true then we don't need to go this far
                    If currentinavData.isrootfolder = False Then
                        ' Root folders skip the getFolderImagePath probe. Other folders are
                        ' probed, then queried again when the probe returns more than 0.
                        If getFolderImagePath(path) > 0 Then
                            tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, "SELECT * FROM pictures WHERE " & g_QuickImagefilter & " fullpath = {0}", LCase(path))
                        End If
                    End If

                    If totalPictureCount <= 0 And gIsSelectAllMediaInFoldersEvent = False Then
                        ' If the database still has nothing but the directory holds images, the
                        ' page is not drawn. tmrNavImages is started with
                        ' ezfpImageNavigationData.key set to 3 and the method returns, leaving the
                        ' next step to the timer.
                        If directoryHasImages(path) = True Then
                            ezfpImageNavigationData.key = 3
                            tmrNavImages.Enabled = True
                            Exit Sub
                        End If
                    End If

                End If

            End If
        End If

        ' Later code reads tblPictures without null checks, so it is set to an empty list when no
        ' branch assigned one.
        If IsNothing(tblPictures) = True Then
            tblPictures = New List(Of pictures)
        End If

        ' Everything from here on is UI work and is skipped for select-all events.
        If gIsSelectAllMediaInFoldersEvent = False Then

            bEZFPAllowImageRefresh = True
            WebBrowser2.ContextMenuStrip = PopupMenuPictures

            ' From here on, bPageHasImages rather than tblPictures decides which markup is
            ' written.
            bPageHasImages = totalPictureCount > 0

            If bPageHasImages = False Then
                ' An empty result under an active quick filter is not shown. The filter is
                ' cleared, the user is told, and tmrNavImages starts with key 2 before the method
                ' returns, so whatever the timer runs next sees no quick filter.
                If g_QuickImagefilter.Length > 0 Then
                    g_QuickImagefilter = ""
                    frmEZFPMessageBox.showEZFPMsgBox("No images found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    ezfpImageNavigationData.key = 2
                    tmrNavImages.Enabled = True
                    Exit Sub
                End If
            End If

            ' currentinavData.use is a one-shot flag, cleared on first use. Each new entry is
            ' keyed by the current count, so keys run 0, 1, 2 and the title code can read the last
            ' entry at Count - 1. History, recent-search and sort loads add no entry, so
            ' revisiting a page does not duplicate it.
            If currentinavData.use = True Then
                currentinavData.use = False
                If gIsNavigationHistoryEvent = False And gIsNavigationRecentSearchEvent = False And isSortEvent = False Then
                    imgobj = New imagenavigationObj
                    imgobj.category = currentinavData.category
                    imgobj.fpath = currentinavData.fpath
                    imgobj.displayname = currentinavData.displayname
                    imgobj.page = currentinavData.page
                    imgnavigationObj.Add(imgnavigationObj.Count, imgobj)
                End If
            End If

            ' The previous page kind is saved before being replaced. It later picks the mode
            ' passed to doMaskDisplayForNavigate: 0 when it was 2, otherwise -1.
            iLastImagePage = iImagePage
            iImagePage = IMAGE_PAGE_IMAGES

            g_ImageObjectContext = 2

            slideshowPicture = ""

            ' Only a fresh load with images goes into history. Thumbnail-only, load-more, history,
            ' recent-search, forced and sort loads are left out, and a search load also needs
            ' bAddToSearchHistory.
            If (genthumbsonly = False And loadmore = False And gIsNavigationHistoryEvent = False And gIsNavigationRecentSearchEvent = False And forceRefresh = False And isSortEvent = False) = True Then
                If bPageHasImages Then
                    If bHasPictureSearchCriteria Then
                        If bAddToSearchHistory Then
                            addNavImagesToHistory(currentinavData, page)
                        End If
                    Else
                        addNavImagesToHistory(currentinavData, page)
                    End If
                End If
            End If

            bAddToSearchHistory = False

            ' brefreshPicsPage is cleared on both paths, so a later call queries again only if the
            ' flag is set again. refreshTblPicturesOnly leaves after the query and history steps,
            ' before any HTML is built.
            If refreshTblPicturesOnly Then
                brefreshPicsPage = False
                Exit Sub
            End If

            brefreshPicsPage = False

            itileCount = 0
            xCurrentPage = 0

            ' Counts pages by walking every picture: a page closes each time thperpage tiles add
            ' up, and a leftover partial page adds one more. With 45 pictures at 20 per page,
            ' pages close at 20 and 40 and 5 are left over, so xCurrentPage is 3. With 0 pictures
            ' it stays 0.
            imagePageCount = totalPictureCount
            For itable2 = 1 To imagePageCount
                itileCount = itileCount + 1
                If itileCount = g_imageDisplayObject.thperpage Then
                    xCurrentPage = xCurrentPage + 1
                    itileCount = 0
                End If
            Next

            If itileCount > 0 Then
                xCurrentPage = xCurrentPage + 1
            End If

            If genthumbsonly = False Then

                If loadmore = False Then

                    g_VisibleMediaItems.clearImageItems()
                    bEZFPImageViewChanged = False

                    If (frmMediaInfo.Visible = True) Then
                        frmMediaInfo.Close()
                    End If

                    ' Zero-based index of the first picture on this page: page 3 at 20 per page
                    ' gives 40. The lightbox link uses it to open the item with that
                    ' data-position.
                    currentImagePagePosition = (page - 1) * g_imageDisplayObject.thperpage

                    ' The head of the page starts here. Everything appended up to the closing head
                    ' tag below belongs in the document head.
                    sb.Append(doGenerateHeaderStyleAndScripts("", True, page, False, False, IIf(g_UseImageISOLayout, True, False), "", False, False, "", True, "maincontainer", False, 3, False, 1, False, False, False, False, True, frmSettings.chkPicContScroll.Checked, False, True, True, False, True, False, True, False, True, False))

                    ' 0 means there is no previous or next page. Page 1 of 3 gets ezfp_prev_page=0
                    ' and ezfp_next_page=2; page 3 of 3 gets 2 and 0.
                    sb.Append("<script type='text/javascript'>var activepicture_id = -1; ezfp_allow_more_media_content=1; moreType='I'; ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & "; ezfp_next_page=" & IIf(page + 1 <= xCurrentPage, page + 1, 0) & "; ")
                    sb.Append(" var ezfp_top_page = true; ")
                    sb.Append("</script>")

                    doCreateEZFPGridCustomCSS(False, 2)

                    doAddEZFPGridIncludes(sb, 2)

                    sb.Append("<script type='text/javascript' src='../plugins/jquery.animateSprite/jquery.animateSprite.min.js'></script>")
                    sb.Append("<link rel='stylesheet' href='../plugins/colorbox/colorbox.css' type='text/css'>")
                    sb.Append("<script src='../plugins/colorbox/jquery.colorbox.js'></script>")
                    sb.Append("<style type='text/css'>")
                    sb.Append("#cboxTitle{font:12px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: bold; white-space:nowrap; text-overflow: ellipsis; overflow: hidden;} ")
                    sb.Append("#cboxCurrent{font:10px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: bold; padding-top:4px; } ")
                    sb.Append("#cboxLoadedContent{border: 5px solid #" & g_programColors.cPageHdrBackcolor & " !important;} ")
                    sb.Append("#colorbox, #cboxOverlay, #cboxWrapper{z-index:10001 !important;} ")
                    sb.Append("#cboxClose, #cboxNext, #cboxPrevious{position:fixed !important;} ")
                    sb.Append("</style>")
                    sb.Append("<script type='text/javascript'>")
                    sb.Append("var ezfp_loadingmore = 0; ")
                    sb.Append(" var picturepageview = " & imagePageView & "; ")
                    ' activepicture_id is kept current by the item mouseenter handler further
                    ' down, so these helpers act on the picture under the pointer. They do nothing
                    ' while it is -1.
                    sb.Append(" function showActivePictureInfo(){  ")
                    sb.Append("if (activepicture_id > -1){")
                    sb.Append("  window.external.doShowImageInfoById(activepicture_id); ")
                    sb.Append("}} ")

                    sb.Append(" function deleteActivePicture(){ ")
                    sb.Append("if (activepicture_id > -1){")
                    sb.Append("  window.external.setPictureContextID(activepicture_id);")
                    sb.Append("  window.external.handlePictureContextMenu(4);")
                    sb.Append("}} ")

                    '===new for stripping commas from totals
                    sb.Append("function addCommas(nStr)")
                    ' addCommas puts a comma every three digits in the integer part and leaves any
                    ' decimal part alone, so "1234567.5" becomes "1,234,567.5". The loop repeats
                    ' because each pass only splits off the last three digits of the leading run
                    ' of digits.
                    sb.Append("{")
                    sb.Append("nStr += '';")
                    sb.Append("x = nStr.split('.');")
                    sb.Append("x1 = x[0];")
                    sb.Append("x2 = x.length > 1 ? '.' + x[1] : '';")
                    sb.Append("var rgx = /(\d+)(\d{3})/;")
                    sb.Append("while (rgx.test(x1)) {")
                    sb.Append("x1 = x1.replace(rgx, '$1' + ',' + '$2');")
                    sb.Append("}")
                    sb.Append("return x1 + x2;")
                    sb.Append("}")

                    sb.Append("</script>")

                    ' Pages without results get the no-media CSS and body in place of the normal
                    ' body.
                    If bPageHasImages = False Then
                        doAddNoMediaFoundCSS(sb)
                    End If
                    sb.Append("</head>")

                    If bPageHasImages = True Then
                        sb.Append("<BODY class=""ezfp-body-main"">")
                    Else
                        doAddNoMediaFoundBody(sb)
                    End If

                    sb.Append(doAddScrollToTopSpan())

                    doAddDisplayOptionsPanel(sb, 5, -1, True, True, False)

                End If

                ' The wait message stays up while content is generated and is cleared near the end
                ' of the rendering block.
                displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

                If loadmore = False Then

                    Dim pageTitle As String = ""
                    Dim imagepath As String = ""
                    Dim bHasPreviousPage As Boolean = False

                    ' Title priority: the saved-search name, then Selected Folders, then the
                    ' display name of the latest navigation entry, then fallbacks derived from the
                    ' path. A previous page exists when the navigation list holds at least two
                    ' entries.
                    If g_PictureSavedSearch.Trim.Length > 0 Then
                        pageTitle = g_PictureSavedSearch
                    ElseIf bShowAllImagesInFolders Then
                        pageTitle = "Selected Folders"
                    Else
                        If imgnavigationObj.Count >= 1 Then
                            If imgnavigationObj.Count - 2 >= 0 Then
                                bHasPreviousPage = True
                            End If
                            pageTitle = imgnavigationObj(imgnavigationObj.Count - 1).displayname
                            imagepath = imgnavigationObj(imgnavigationObj.Count - 1).fpath
                        End If
                        If pageTitle.Length = 0 Then
                            If path = "SHOWFAVPICS" Then
                                pageTitle = EZFP_FAVORITE_IMAGES_STRING
                            ElseIf navData.lastfolder <> "" Then
                                'first check for tagged selection, filters
                                pageTitle = getFolderFromPath(path)
                            ElseIf multiFolderShowAllImages Then
                                'multifolder show all
                                pageTitle = path
                            ElseIf EZFPCurrentMediaInfo_Images.Count = 1 Then
                                ' A page with exactly one picture takes its title from the folder
                                ' in that picture's path.
                                pageTitle = getFolderFromPath(EZFPCurrentMediaInfo_Images.Values(0).path)
                            ElseIf Trim(sPath).Length <= 0 Then
                                'For category search the "path.Trim.Length <= 0"
                                'For the fullpath expression, if sPath <> "" then we're nagivating to the context of an open folder
                                pageTitle = path
                                If path = "Filtered Search" Then
                                    pageTitle = "Search Results"
                                ElseIf g_selectedPicFolderNodeText.Length > 0 Then
                                    pageTitle = g_selectedPicFolderNodeText
                                End If
                            Else
                                pageTitle = sPath
                            End If
                        End If

                        ' Pseudo-folder names and the HOMEPICTURES: and SEARCH: markers are never
                        ' shown as titles. The favorite and quick-access names become Back, and
                        ' the markers become Search Results.
                        Dim lastPageName As String = pageTitle
                        Select Case lastPageName
                            Case EZFP_FAVORITE_FOLDERS, EZFP_QUICKACCESS_FOLDERS
                                pageTitle = "Back"
                            Case "HOMEPICTURES:", "SEARCH:"
                                pageTitle = "Search Results"
                        End Select
                    End If

                    'if this is from duplicate checking override title
                    If bFindImgDuplicates Then
                        pageTitle = "Duplicate Images"
                    End If

                    doExportPictureDataToJson()

                    updateStatusStrip(1, True, pageTitle)

                    '----start header generator
                    doGenerateImageHeader(sb, False, "", pageTitle, path, pageTitle, bHasPreviousPage, False, False, 3, False)
                    doAddDropTargetComponents(sb, mediaTypes.picture)

                    sb.Append("<div class='headerpagediv'>")
                    sb.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                    sb.Append("<td width='25%'>")
                    ' When IEVersion is 9 or later the title gets two extra wrapper divs. The same
                    ' test closes them below, so both checks must stay in step.
                    If IEVersion >= 9 Then
                        sb.Append("<div style='position:relative;'>")
                        sb.Append("<div class='ezfpleftheader'>")
                    End If
                    sb.Append("<span class='ezfpheadertitle'>")
                    buildNavigationBreadCrumbs(sb, 1)
                    ' The title is tidied for display: one leading and one trailing backslash are
                    ' dropped, and separators get spaces, so "\pics\trips\" shows as "pics \
                    ' trips". When no navigation path was found, this display form is also used as
                    ' the image path.
                    If pageTitle.StartsWith("\") Then
                        pageTitle = pageTitle.Substring(1)
                    End If
                    If pageTitle.EndsWith("\") Then
                        pageTitle = pageTitle.Substring(0, pageTitle.Length - 1)
                    End If
                    pageTitle = pageTitle.Replace("\", " \ ")
                    If imagepath.Trim.Length = 0 Then
                        imagepath = pageTitle
                    End If
                    doSetApplicationTitle(sb, pageTitle, False, imagepath, 0)
                    sb.Append("<span id='ezfp-image-header-cnt' style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                    sb.Append(" (<span id='ezfp-image-header-cnt-display'>")
                    ' With media filters active the count reads as the shown count of the original
                    ' count. The "###,###,##0" format groups digits and keeps at least one digit,
                    ' so 1234 prints as 1,234 and 0 prints as 0.
                    If g_ezfp_image_filters.hasFilters Then
                        sb.Append(Format(totalPictureCount, "###,###,##0") & " of " & doGetMediaCountDisplayString(g_ezfp_image_filters.originalCount, mediaTypes.picture))
                    Else
                        sb.Append(doGetMediaCountDisplayString(totalPictureCount, mediaTypes.picture))
                    End If
                    sb.Append("</span>")
                    sb.Append(getSelectedMediaDisplayCount(getSelectedImages_Count(), False))
                    doUpdateSelectedMediaDisplay(mediaTypes.picture, True)
                    sb.Append(")")
                    sb.Append("</span>")

                    ' The save-search icon needs a search that has results. The clear-search icon
                    ' appears for any search or saved search, even an empty one.
                    If (filterpics = "SEARCHFILTER" Or g_PictureSavedSearch <> "") And bPageHasImages Then
                        sb.Append(addSaveSearchIconToHeader("window.external.doPictureOptions(10)", 3))
                    End If
                    If filterpics = "SEARCHFILTER" Or g_PictureSavedSearch <> "" Then
                        sb.Append(addClearFilterIconToHeader("window.external.navPicturesBack(1)", 3, "Clear search"))
                    End If

                    sb.Append("</span>")
                    If IEVersion >= 9 Then
                        sb.Append("</div>")
                        sb.Append("</div>")
                    End If
                    sb.Append("</td>")

                    sb.Append("<td width='50%' class='cell-center'>")

                    ' The paging, lightbox and slideshow links appear only when there are results,
                    ' and the goto link needs more than one page. Paging and lightbox are hidden
                    ' when imagePageView is 3.
                    If totalPictureCount > 0 Then
                        sb.Append("<span class='viewthumbnails pagenavigation' style='display:" & IIf(imagePageView <> 3, "inline", "none") & ";'>")
                        doBuildPageNavigation(sb, page, xCurrentPage, 1)
                        If xCurrentPage > 1 Then
                            sb.Append("<span style='margin-left:15px;' title='Goto page' onclick='window.external.doGotoImagePage(" & page & ", " & xCurrentPage & ", 1)' class='ezfp_pagenav'>goto</span>")
                        End If
                        sb.Append("</span>")
                        sb.Append("<a id='openlightboxgallery' style='margin-left:15px; display:" & IIf(imagePageView <> 3, "inline", "none") & ";' title='View images in lightbox' class='ezfp_pagenav' href=''>lightbox view</a>")
                        sb.Append("<span style='margin-left:15px;' title=""" & g_slideshowmenutitle & """ onclick='window.external.execImagesSlideshow()' class='ezfp_pagenav'>slideshow</span>")
                    End If

                    ' Duplicate mode replaces shuffle, filter and find-duplicates with a single
                    ' link that leaves the mode. Find duplicates is also withheld while media
                    ' filters are active.
                    If bFindImgDuplicates Then
                        sb.Append(" <span style='margin-left:15px;' title='finish processing duplicate images' onclick='window.external.doClearImageDuplicates()' class='ezfp_pagenav'>show all images</span>")
                    Else
                        If totalPictureCount > 0 Then
                            sb.Append(" <span style='margin-left:15px;' onclick='window.external.doShuffleMedia(1)' class='ezfp_pagenav ezfp-glyph'><span style='margin-right:10px;' class='glyphicon glyphicon-random'></span>shuffle</span>")

                        End If
                        doAddMediaFilterButton(sb, 1)
                        If totalPictureCount > 0 Then
                            If g_ezfp_image_filters.hasFilters = False Then
                                sb.Append(" <span style='margin-left:15px;' onclick='window.external.doFindImageDuplicates()' class='ezfp_pagenav'>find duplicates</span>")
                            End If
                        End If

                    End If
                    sb.Append("</td>")
                    sb.Append("<td width='25%'>")
                    sb.Append("<div class='ezfp-matchingcontent-row'>")

                    ' The matching-content span is always written when the setting is on. It is
                    ' hidden with display:none when there is no message.
                    If frmSettings.chkSearchForMatchingContent.Checked = True Then
                        sb.Append("<span class='ezfp_pagenavactive ezfpheader-content-link' id='ezfpheader-content-link' title='view videos' onclick='window.external.doNavigateMediaContent(1);'")
                        If g_searchMatchingContent.imageMessage.Length > 0 Then
                            sb.Append("style='display:inline-block;'>" & g_searchMatchingContent.videoIcon & g_searchMatchingContent.imageMessage)
                        Else
                            sb.Append("style='display:none;'>")
                        End If
                        sb.Append("</span>")
                    End If

                    sb.Append("</div>")
                    sb.Append("</td>")
                    sb.Append("</tr></table>")
                    sb.Append("</div>")

                End If

                If loadmore = False Then

                    ' Marks the span while the filter panel, grid and page body are assembled. It
                    ' is cleared after the masking call, just before the file is written.
                    bLoadingImagePage = True

                    'filterbar
                    doAddImageFilterPanel(sb)

                    doBuildPictureGrid(sb)

                    If bPageHasImages = True Then

                        sb.Append("<div class='maincontainer' style='margin-left:auto; margin-right:auto; display:" & IIf(imagePageView <> 3, "inline-block", "none") & ";' id='maincontainer'>")
                        sb.Append("<span id='top'></span>")

                        ' The top loading placeholder is added only after page 1 with continuous
                        ' scrolling, where earlier pages can be prepended.
                        If page > 1 AndAlso frmSettings.chkPicContScroll.Checked Then
                            doAddLoadingMoreTopDiv(sb)
                        End If
                    Else
                        doAddNoMediaFoundDiv(sb, "No images found")

                    End If

                End If

                If bPageHasImages Then

                    ' The Isotope layout uses a single div#container, opened only on a fresh page
                    ' because load-more items go into the existing one. The table layout opens a
                    ' new pair of tables for every batch and closes them after the content. On
                    ' later pages without the divider setting, the inner table is pulled up by
                    ' 15px.
                    If g_UseImageISOLayout Then
                        If loadmore = False Then
                            sb.Append("<div id='container' style='min-width:500px !important;'>")
                        End If
                    Else
                        snapClass = ""
                        If frmSettings.chkSmoothScrolling.Checked Then
                            snapClass += "padding-right:12px;"
                        End If

                        If snapClass <> "" Then
                            snapClass = "style='" & snapClass & "'"
                        End If

                        sb.Append("<table " & snapClass & " width=99% BORDER='0'><tr><td valign='top'><table " & IIf(frmSettings.chkPicturesPageDivider.Checked = False And page > 1, "style='margin-top:-15px;'", "") & " id='mainpictable' width=100% BORDER='0' cellspacing='5' cellpadding='0'><tr>")
                    End If
                End If

            End If

            If bPageHasImages Then

                'load from page cache
                If loadmore = True And loadmoreType = 1 And g_imageDisplayObject.hasValidCachePage = True And g_imageDisplayObject.chkImagePageCaching = True Then
                    ' The cached next page is used only for a forward load-more with caching on
                    ' and a valid cache. The flag is cleared first so the cache is used only once.
                    ' The loop pumps messages until bgwLoadImagePage is idle, so the worker has
                    ' finished before nextImagePageHTML is read.
                    g_imageDisplayObject.hasValidCachePage = False
                    Do Until bgwLoadImagePage.IsBusy = False
                        DoEvents(False)
                    Loop
                    sb.Append(g_imageDisplayObject.nextImagePageHTML)
                Else
                    doGenerateImagePageContent(sb, page, False, genthumbsonly)
                End If

            End If

            If genthumbsonly = False Then

                ' bAllPicsLoaded turns True once totalpicsloaded reaches the total, for example 45
                ' loaded of 45.
                If g_imageDisplayObject.totalpicsloaded >= totalPictureCount Then
                    bAllPicsLoaded = True
                Else
                    bAllPicsLoaded = False
                End If

                If bPageHasImages Then
                    If g_UseImageISOLayout Then
                        If loadmore = False Then
                            sb.Append("</div>")
                        End If
                    Else
                        ' Closes the two tables opened before this batch's content.
                        sb.Append("</tr></table></td></tr></table>")
                    End If

                    ' The bottom loading placeholder is written only on a fresh page that is not
                    ' the last one.
                    If frmSettings.chkPicContScroll.Checked = True AndAlso loadmore = False And page <> xCurrentPage And xCurrentPage > 0 Then
                        doAddLoadingMoreDiv(sb)
                    End If

                    ' Closes div#maincontainer, which is opened only on a fresh page.
                    If loadmore = False Then
                        sb.Append("</div>")
                    End If

                    If g_UseImageISOLayout = False Then

                        If loadmore = False Then
                            doAddPageScrollEventHandlers(sb, False)

                        End If

                        ' Handler names carry the page number, so batches added later declare
                        ' distinct variables. For page 2 of 5 the script binds handler2 to element
                        ' bottom2 with value 2, and handlerm2 to middle2 with value 1. The bottom
                        ' handler is skipped on the last page.
                        If frmSettings.chkPicContScroll.Checked Then
                            sb.Append("<script type='text/javascript'>")
                            If page + 1 <= xCurrentPage Then
                                sb.Append("var handler" & page & " = fireIfElementVisible (document.getElementById('bottom" & page & "'), " & page & ", callback); ")
                                sb.Append("$('#maincontainer').on('scroll', handler" & page & ");  ")
                            End If
                            sb.Append("var handlerm" & page & " = fireIfElementVisible (document.getElementById('middle" & page & "'), " & page - 1 & ", callback); ")
                            sb.Append("$('#maincontainer').on('scroll', handlerm" & page & ");  ")
                            sb.Append("</script>")
                        End If

                    End If

                End If

                If loadmore = False Then

                    If bPageHasImages = False Then

                        ' Without results only the menu, breadcrumb, filter, header and resize
                        ' handlers are attached.
                        sb.Append("<script type='text/javascript'>")
                        sb.Append("jQuery(document).ready(function($){ ")

                        sb.Append(" $('body').disableSelection();")

                        doAddImagePageMenuClickEventHandlers(sb, True)

                        doAddImageBreadCrumbListeners(sb, 1, True)
                        doAddMediaFilterListeners(sb, 1, True)
                        doAddHeaderMenuEvents(sb, True)
                        doAddResizeEvent(sb, False, True, True)

                        sb.Append("});")
                        sb.Append("</script>")

                    Else

                        sb.Append("<script type='text/javascript'>")
                        sb.Append("  var ezfp_showing_details = false; ")
                        ' ezfp_last_page is true on the final page, for example page 3 of 3.
                        sb.Append("  var ezfp_last_page = " & If(page < xCurrentPage, "false", "true") & "; ")
                        sb.Append("  var ezfp_iso_container_height = 0; ")
                        sb.Append("  var ezfp_highlight_id = -1; ")

                        'fixes no media found during page refresh false positive
                        If g_UseImageISOLayout Then
                            ' update_ezfp_image_src does nothing until ezfpLayoutComplete is 1.
                            ' With Isotope the flag starts at 0 and doLayoutComplete sets it, so
                            ' thumbnails are not requested before the items have positions.
                            sb.Append(" var ezfpLayoutComplete = 0; ")
                        Else
                            sb.Append(" var ezfpLayoutComplete = 1; ")
                        End If

                        sb.Append(" function showImageLightboxByPosition(pos){ ")
                        sb.Append("  $(""a.colorboxgroup[data-position="" + pos + ""]"").click(); ")
                        sb.Append(" } ")

                        ' ezfpHideDetails acts only in view 1. It cancels a pending details timer
                        ' and, if details are showing, switches the item back to thumbnail mode.
                        sb.Append("        function ezfpHideDetails(id){ ")
                        sb.Append("          if (picturepageview == 1){ ")
                        sb.Append("              clearTimeout(setDetailsHoverTimeoutConst); ")

                        sb.Append("              if (ezfp_showing_details) { ezfp_showing_details = false; ezfpShowImageThumbnailsById(id); } ")

                        sb.Append("          } ")
                        sb.Append("        } ")

                        ' Removes the highlight classes and moves the item back to the left and
                        ' top saved in data-left and data-top when the hover began.
                        sb.Append("        function ezfpShowImageThumbnailsById(id){ ")
                        sb.Append("          $.when( ")
                        sb.Append("              $('#' + id + '_adview2').removeClass('elemdisplayinline detailhoveritemtexthighlight').addClass('elemdisplaynone') ")
                        sb.Append("              , $('#' + id + '_td').removeClass('imageadvborderon detailhoveritemhighlight').addClass('imageadvborderoff') ")
                        sb.Append("              , $('.mediaitemtextlink.m' + id).each(function(){ $(this).removeClass('detailhoveritemtexthighlight'); }) ")
                        sb.Append("              , $('#' + id + '_tags').find('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('detailhovertagpagebuttonhighlight'); }) ")

                        sb.Append("          ).then(function () { ")

                        sb.Append("              $('#' + id + '_td').css('z-index','auto'); ")

                        sb.Append("              $('#' + id + '_td').css('left', $('#' + id + '_td').attr('data-left')); ")
                        sb.Append("              $('#' + id + '_td').css('top', $('#' + id + '_td').attr('data-top')); ")

                        sb.Append("          });")
                        sb.Append("        } ")

                        ' Raises the item above the others, then nudges it to stay inside
                        ' 'container'. While side 4 is outside it moves left in 10px steps, at
                        ' most about 100, then 30px more. For side 3 it moves up in 10px steps,
                        ' unless the item runs past the container's bottom, in which case the
                        ' container grows and the scrollbar is resized. While side 2 is outside it
                        ' moves right in 2px steps. Step counters bound each loop.
                        sb.Append("        function ezfpShowImageDetailsById(id){ ")
                        sb.Append("          var _breakcnt = 0; ")
                        sb.Append("          ezfp_showing_details = true; ")
                        sb.Append("          $.when( ")
                        sb.Append("              $('#' + id + '_adview2').removeClass('elemdisplaynone').addClass('elemdisplayinline detailhoveritemtexthighlight') ")
                        sb.Append("              , $('#' + id + '_td').removeClass('imageadvborderoff').addClass('imageadvborderon detailhoveritemhighlight') ")
                        sb.Append("              , $('.mediaitemtextlink.m' + id).each(function(){ $(this).addClass('detailhoveritemtexthighlight'); }) ")
                        sb.Append("              , $('#' + id + '_tags').find('.ezfp_tagpagebutton').each(function(){ $(this).addClass('detailhovertagpagebuttonhighlight'); }) ")

                        sb.Append("          ).then(function () { ")

                        sb.Append("              $('#' + id + '_td').css('z-index','5000'); ")

                        sb.Append("              var _myElement = $('#' + id + '_td')[0]; ")
                        sb.Append("              var position = $(_myElement).position(); ")
                        sb.Append("              if (isElementSideInViewport(_myElement, 4, 'container', true) !== true){ ")
                        sb.Append("                  _breakcnt = 0; ")
                        sb.Append("                  while (isElementSideInViewport(_myElement, 4, 'container', true) !== true){ ")
                        sb.Append("                      $('#' + id + '_td').css('left', '-=10px'); ")
                        sb.Append("                      _breakcnt += 1; ")
                        sb.Append("                      if (_breakcnt > 100){break;} ")
                        sb.Append("                  } ")
                        sb.Append("                  $('#' + id + '_td').css('left', '-=30px'); ")
                        sb.Append("              } ")

                        sb.Append("              if (isElementSideInViewport(_myElement, 3, 'container', true) !== true){ ")
                        sb.Append("                  var bottomPosition = (position.top + $(_myElement).height()); ")
                        sb.Append("                  if(bottomPosition >= $('#container').height()){ ")
                        sb.Append("                      $('#container').height(bottomPosition); setTimeout(function(){$('#maincontainer').getNiceScroll().resize();}, 200);")
                        sb.Append("                  } else {")
                        sb.Append("                      _breakcnt = 0; ")
                        sb.Append("                      while (isElementSideInViewport(_myElement, 3, 'container', true) !== true){ ")
                        sb.Append("                          $('#' + id + '_td').css('top', '-=10px'); ")
                        sb.Append("                          _breakcnt += 1; ")
                        sb.Append("                          if (_breakcnt > 100){break;} ")
                        sb.Append("                      } ")
                        sb.Append("                      $('#' + id + '_td').css('top', '-=10px'); ")
                        sb.Append("                  } ")
                        sb.Append("              } ")

                        sb.Append("              position = $(_myElement).position(); ")
                        sb.Append("              if (position.left <= 0){ ")
                        sb.Append("                  $('#' + id + '_td').css('left', '+=2px'); ")

                        sb.Append("              } ")
                        sb.Append("              if (isElementSideInViewport(_myElement, 2, 'container', true) !== true){ ")
                        sb.Append("                  _breakcnt = 0; ")
                        sb.Append("                  while (isElementSideInViewport(_myElement, 2, 'container', true) !== true){ ")
                        sb.Append("                      $('#' + id + '_td').css('left', '+=2px'); ")
                        sb.Append("                      _breakcnt += 1; ")
                        sb.Append("                      if (_breakcnt > 20){break;} ")
                        sb.Append("                  } ")
                        sb.Append("              } ")

                        sb.Append("          });")
                        sb.Append("        } ")

                        ' Asks the host for the thumbnail URL by position. The random query string
                        ' makes each URL distinct, so the browser does not reuse a cached copy. An
                        ' image leaves the lazy state only when data-thumbnail is '1', and the
                        ' host is then told to refresh its highlight.
                        sb.Append(" function update_ezfp_image_src(id, position, imageProps){ ")
                        sb.Append("          if ( ezfpLayoutComplete == 1 ) { ")
                        sb.Append("          if ( isPartialElementInViewport(document.getElementById(id), 20) ) { ")
                        sb.Append(" " & vbTab & "            var source = window.external.doGetImageThumbnailSourceByIdx(position); ")
                        sb.Append("              if (source != ''){ ")
                        sb.Append("                  var src = source + '?' + Math.random(); ")
                        sb.Append(" " & vbTab & vbTab & "            $('#' + id).attr(""src"", src); ")
                        sb.Append("                  if ($('#' + id).attr(""data-thumbnail"") == '1'){")
                        sb.Append(" " & vbTab & vbTab & "                if($('#' + id).hasClass(""ezfp-lazy"")){")
                        sb.Append(" " & vbTab & vbTab & "                    $('#' + id).removeClass(""ezfp-lazy"");")
                        sb.Append(" " & vbTab & vbTab & "                    window.external.toggleImageHighlight(position, id, $('#' + id + '_td').hasClass('mediaitemhighlight')); ")
                        sb.Append(" " & vbTab & vbTab & "                } ")
                        sb.Append("                  }")
                        sb.Append("              }")
                        sb.Append("              if (imageProps){")
                        sb.Append("                  window.external.doGetImageProps(position, id); ")
                        sb.Append("              }")
                        sb.Append("          }")
                        sb.Append("          }")
                        sb.Append(" } ")

                        ' Brackets the scan with toggleCheckingImagesVisible 1 and 0 so the host
                        ' knows a scan is running. Each lazy image is tried on its own, so an
                        ' error on one does not stop the rest.
                        sb.Append(" function ezfp_is_image_visible(){ ")
                        sb.Append("  window.external.toggleCheckingImagesVisible(1); ")
                        sb.Append(" " & vbTab & "$("".ezfp-lazy"").each(function(){  ")
                        sb.Append("      try{ ")
                        sb.Append("              update_ezfp_image_src($(this).attr('data-id'), $(this).attr('data-position'), true); ")

                        sb.Append("      }catch(e){} ")

                        sb.Append(" " & vbTab & "}); ")
                        sb.Append("  window.external.toggleCheckingImagesVisible(0); ")
                        sb.Append(" } ")

                        ' Runs on every scroll of #maincontainer, so images load as they come into
                        ' view.
                        sb.Append("$('#maincontainer').on('scroll', ezfp_is_image_visible);  ")
                        sb.Append(" var tmrAnimatedGif; ")

                        doAddEZFPLoadingIcon(sb, False)

                        sb.Append("  var setDetailsHoverTimeoutConst; ")

                        sb.Append("$(document).ready(function() { ")
                        sb.Append("ezfp_is_image_visible(); ")

                        'show loading icon
                        If page < xCurrentPage Then
                            sb.Append("doShowEZFPLoadingIcon();")

                        End If

                        ' Smooth scrolling attaches its scroll helper to both the page container
                        ' and the grid viewport. resizeMe resizes both again after 500 ms to catch
                        ' layout that settles late.
                        If frmSettings.chkSmoothScrolling.Checked Then
                            addNiceScrollParams(sb, "#maincontainer", True, False, False, -1, 10000, -1, "")
                            addNiceScrollParams(sb, ".slick-viewport", True, False, False, -1, 10000, -1, "")
                        End If
                        sb.Append("});")

                        sb.Append("        function resizeMe(){ ")
                        sb.Append("             grid.resizeCanvas();")
                        If frmSettings.chkSmoothScrolling.Checked Then
                            sb.Append("         $('.slick-viewport').getNiceScroll().resize();")
                            sb.Append("         $('#maincontainer').getNiceScroll().resize();")

                            sb.Append("         setTimeout(function(){grid.resizeCanvas(); $('.slick-viewport').getNiceScroll().resize(); $('#maincontainer').getNiceScroll().resize();}, 500);")

                        End If
                        sb.Append("             ezfp_is_image_visible();")
                        sb.Append("        } ")
                        doAddResizeEvent(sb, True, True, True)

                        sb.Append("var myImageLightBox; ")
                        ' Wheel up shows the previous lightbox image and wheel down the next.
                        ' preventDefault keeps the page behind from scrolling.
                        sb.Append("function mouseColorbox(e) { ")
                        sb.Append("    if(e.originalEvent.wheelDelta > 0)")
                        sb.Append("    {")
                        sb.Append("        $.colorbox.prev();")
                        sb.Append("    }")
                        sb.Append("    else")
                        sb.Append("    {")
                        sb.Append("        $.colorbox.next();")
                        sb.Append("    }")
                        sb.Append("    e.preventDefault();")

                        sb.Append("} ")

                        ' All a.colorboxgroup anchors form one gallery. While it is open, loading
                        ' more content is blocked, the back-to-top button is hidden, wheel
                        ' navigation is bound and the host context menu is turned off; closing
                        ' reverses each step. The load-more path calls initColorbox again so new
                        ' anchors join the gallery.
                        sb.Append("function initColorbox() { ")
                        sb.Append("myImageLightBox = $('a.colorboxgroup').colorbox({ speed:200, closeButton:true, overlayClose:true, opacity:0.85, rel:'colorboxgroup', current:'{current} of {total}'")

                        If frmSettings.chkScaleLightbox.Checked Then
                            sb.Append(", scalePhotos:true, maxWidth:'" & frmSettings.nLightBoxImageScale.Value & "%', maxHeight:'" & frmSettings.nLightBoxImageScale.Value & "%'")
                        End If
                        sb.Append(", onOpen:function(){ $('#back_to_top_btn').css('visibility','hidden'); ezfp_allow_more_media_content=0; $('#colorbox,#cboxOverlay').on('mousewheel', mouseColorbox); window.external.doToggleEZFPMainWindowContextMenu(0);} ")
                        sb.Append(", onClosed:function(){ ezfp_allow_more_media_content=1; $('#colorbox,#cboxOverlay').off('mousewheel', mouseColorbox); window.external.doToggleEZFPMainWindowContextMenu(1);} ")
                        sb.Append("});")
                        sb.Append("} ")

                        ' Returns 1 when an item cell with that id exists on the page, else 0.
                        sb.Append("function doesEZFPImageExist(id) { ")
                        sb.Append("    if($('#' + id + '_td').length){return 1}else{return 0} ")
                        sb.Append("} ")
                        ' Handlers are delegated from body, so they also reach items inserted
                        ' later by load-more without rebinding.
                        sb.Append("jQuery(document).ready(function($){ ")
                        sb.Append(" $('body').disableSelection();")
                        sb.Append("initColorbox();")

                        sb.Append("$('a#openlightboxgallery').click(function(e){")
                        sb.Append("  e.preventDefault();")
                        ' The lightbox link opens the first item of the current page, found by its
                        ' data-position.
                        sb.Append("  $(""a.colorboxgroup[data-position='" & currentImagePagePosition & "']"").click(); ")
                        sb.Append("});")

                        ' The item selector is div.item for the Isotope layout and td.item for the
                        ' table layout. Every delegated item handler below switches the same way.
                        sb.Append("  $('body').on('mouseenter', ")
                        If g_UseImageISOLayout Then
                            sb.Append("'div.item', function(){ ")
                        Else
                            sb.Append("'td.item', function(){ ")
                        End If

                        ' Entering an item records its id for the helper functions, loads its
                        ' image if still lazy and shows its band. For animated items (data-g 1)
                        ' the host is told after 500 ms. Leaving clears that timer before telling
                        ' the host, so a quick pass over an item sends only the leave call.
                        sb.Append(" activepicture_id = $(this).attr('data-id'); ")
                        sb.Append(" " & vbTab & "if($('#' + activepicture_id).hasClass(""ezfp-lazy"")){ ")
                        sb.Append("      update_ezfp_image_src($(this).attr('data-id'), $(this).attr('data-position'), true); ")
                        sb.Append(" }")
                        sb.Append(" $('#' + activepicture_id + '_div_band').css('display','inline');  ")
                        sb.Append(" if($(this).attr('data-g') == 1){")
                        sb.Append("      tmrAnimatedGif = setTimeout(function(){window.external.doImageMouseOverEvent(1, activepicture_id);}, 500); ")
                        sb.Append(" }")

                        If g_UseImageISOLayout Then
                            sb.Append("  }).on('mouseleave', 'div.item', function(){ ")
                        Else
                            sb.Append("  }).on('mouseleave', 'td.item', function(){ ")
                        End If

                        sb.Append(" activepicture_id = $(this).attr('data-id'); ")
                        sb.Append(" $('#' + activepicture_id + '_div_band').css('display','none');  ")
                        ' Leaving an item also collapses any expanded tag list tracked in
                        ' tagHoverSelector and hides the details view.
                        sb.Append("  if(tagHoverSelector != ''){ ")
                        sb.Append("     $(tagHoverSelector).css('overflow','hidden'); ")
                        sb.Append("     $(tagHoverSelector).removeClass('advanced_tags_expanded'); ")
                        sb.Append("     tagHoverSelector = ''; ")
                        sb.Append("  }")
                        sb.Append(" if($(this).attr('data-g') == 1){")
                        sb.Append(" clearTimeout(tmrAnimatedGif); ")
                        sb.Append("      window.external.doImageMouseOverEvent(0, activepicture_id);  ")
                        sb.Append(" }")
                        sb.Append("  ezfpHideDetails(activepicture_id); ")

                        If g_UseImageISOLayout Then
                            sb.Append("  }).on('click', 'div.item', function(){ ")
                        Else
                            sb.Append("  }).on('click', 'td.item', function(){ ")
                        End If

                        sb.Append(" ezfpimageid = $(this).attr('data-id'); ")
                        sb.Append(" window.external.doSelectPicture(ezfpimageid, 2); ")

                        If g_UseImageISOLayout Then
                            sb.Append("  }).on('contextmenu', 'div.item', function(){ ")
                        Else
                            sb.Append("  }).on('contextmenu', 'td.item', function(){ ")
                        End If

                        'handle right-click
                        sb.Append(" ezfpimageid = $(this).attr('data-id'); ")
                        ' The context id is set before doSelectPicture is called with mode 1.
                        sb.Append(" window.external.setPictureContextID(ezfpimageid); ")
                        sb.Append(" window.external.doSelectPicture(ezfpimageid, 1); ")
                        sb.Append("  }).on('click', '.ezfp-iinfo', function(){ ")
                        ' parents(...).last() picks the outermost matching item ancestor, so the
                        ' id comes from the item cell even when the click lands in nested markup.
                        sb.Append(" window.external.doShowImageInfoById($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-id')); ")
                        sb.Append("  }).on('click', 'span.ezfp-edit-tags', function(event){ ")
                        sb.Append(" window.external.doShowImageInfoById($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-id'), 2); ")
                        sb.Append("  }).on('click', 'div.ezfppicturelink', function(){ ")
                        sb.Append(" window.external.showMaxPicture($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-id')); ")
                        sb.Append("  }).on('click', 'span.ezfp-ithumbnail', function(event){ ")
                        sb.Append("          showImageLightboxByPosition($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-position')); ")
                        sb.Append("          event.stopPropagation();")
                        ' A plain click opens the picture and stops propagation, so the item click
                        ' handler does not also run. With Ctrl or Shift held the event bubbles to
                        ' the item handler, which selects instead.
                        sb.Append("  }).on('click', 'img.ezfpimg', function(event){ ")
                        sb.Append("      if (!event.ctrlKey && !event.shiftKey){ ")
                        sb.Append("          window.external.showMaxPicture($(this).attr('data-id'), true); ")
                        sb.Append("          event.stopPropagation();")
                        sb.Append("      } ")
                        sb.Append("  }).on('click', 'span.ezfp-hover-overlay', function(event){ ")
                        sb.Append("      if (!event.ctrlKey && !event.shiftKey){ ")
                        sb.Append("          window.external.showMaxPicture($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-id'), true); ")
                        sb.Append("          event.stopPropagation();")
                        sb.Append("      } ")
                        sb.Append(addSelectionCheckboxClickEvent("      window.external.doSelectPicture($(this).parents('" & If(g_UseImageISOLayout, "div", "td") & ".item').last().attr('data-id'), 9);"))
                        sb.Append("  }).on('mouseenter', 'span.gimage-container', function(){ ")
                        sb.Append("      $('#ig' + $(this).attr('data-id') + '_fullscreen').css('visibility', 'visible'); ")
                        sb.Append("  }).on('mouseleave', 'span.gimage-container', function(){ ")
                        sb.Append("      $('#ig' + $(this).attr('data-id') + '_fullscreen').css('visibility', 'hidden'); ")

                        ' Grid rows get the same hover behaviour as tiles, using codes 3 and 2 for
                        ' the animated-image calls.
                        sb.Append("  }).on('mouseenter', 'div.slick-row', function(){ ")
                        sb.Append("     $(this).addClass('ezfp-row-hover'); ")
                        sb.Append("      activepicture_id = $(this).find('img.gimage').attr('data-id'); ")
                        sb.Append("      if($(this).find('img.gimage').attr('data-g') == 1){")
                        sb.Append("          tmrAnimatedGif = setTimeout(function(){window.external.doImageMouseOverEvent(3, activepicture_id);}, 500); ")
                        sb.Append("      }")
                        sb.Append("  }).on('mouseleave', 'div.slick-row', function(){ ")

                        sb.Append("     $(this).removeClass('ezfp-row-hover'); ")
                        sb.Append("      activepicture_id = $(this).find('img.gimage').attr('data-id'); ")
                        sb.Append("      if($(this).find('img.gimage').attr('data-g') == 1){")
                        sb.Append("      clearTimeout(tmrAnimatedGif); ")
                        sb.Append("              window.external.doImageMouseOverEvent(2, activepicture_id);  ")
                        sb.Append("      }")

                        ' The three rating cell classes share one handler. It passes the cell's dp
                        ' and its parent's dp to doSetRowRating, and propagation stops at the
                        ' cell.
                        sb.Append("  }).on('click', 'div.vro', function(event){ ")
                        sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                        sb.Append("     event.stopPropagation(); ")
                        sb.Append("  }).on('click', 'div.vrf', function(event){ ")
                        sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                        sb.Append("     event.stopPropagation(); ")
                        sb.Append("  }).on('click', 'div.vrh', function(event){ ")
                        sb.Append("     doSetRowRating($(this).attr('dp'), $(this).parent().attr('dp')); ")
                        sb.Append("     event.stopPropagation(); ")
                        ' Details open only in view 1, after the pointer rests for 300 ms. The
                        ' current left and top are stored first so ezfpShowImageThumbnailsById can
                        ' put the item back. Leaving before the details show just cancels the
                        ' timer through ezfpHideDetails.
                        sb.Append("  }).on('mouseenter', '.ezfp-idetails', function(){ ")
                        sb.Append("      if (picturepageview == 1 && ezfp_showing_details !== true){ ")
                        sb.Append("          var pid = $(this).parents('div.item').last().attr('data-id'); ")
                        sb.Append("          $('#' + pid + '_td').attr('data-left' , $('#' + pid + '_td').css('left')); ")
                        sb.Append("          $('#' + pid + '_td').attr('data-top' , $('#' + pid + '_td').css('top')); ")
                        sb.Append("          setDetailsHoverTimeoutConst = setTimeout(function(){")
                        sb.Append("              ezfpShowImageDetailsById(pid); ")
                        sb.Append("          }, 300); ")
                        sb.Append("      } ")

                        sb.Append("  }).on('mouseleave', '.ezfp-idetails', function(){ ")
                        sb.Append("      if (ezfp_showing_details !== true){ ")

                        sb.Append("          ezfpHideDetails($(this).parents('div.item').last().attr('data-id')); ")

                        sb.Append("      } ")
                        sb.Append("  }).on('click', 'span.ezfpgipath', function(){ ")
                        sb.Append("      var mid = $(this).attr('data-id'); ")
                        sb.Append("      window.external.doShowImageByType(mid, 2); ")
                        sb.Append("  }).on('click', 'span.ezfpgicategory', function(){ ")
                        sb.Append("      var mid = $(this).attr('data-id'); ")
                        sb.Append("      window.external.doShowImageByType(mid, 1); ")
                        sb.Append("  }).on('click', 'span.ezfpipath', function(){ ")
                        sb.Append("      var mid = $(this).parents('div.item').last().attr('data-id'); ")
                        sb.Append("      window.external.doShowImageByType(mid, 2); ")
                        sb.Append("  }).on('click', 'span.ezfpicategory', function(){ ")
                        sb.Append("      var mid = $(this).parents('div.item').last().attr('data-id'); ")
                        sb.Append("      window.external.doShowImageByType(mid, 1); ")
                        sb.Append("  }).on('click', 'span.ezfpirating', function(event){ ")
                        sb.Append("      window.external.doSetContentRating($(this).attr('data-x'), $(this).attr('data-id')); ")
                        ' The picture is selected before doAddNewTagToMedia is called, so it is
                        ' the selected one when the tag is added.
                        sb.Append("  }).on('click', 'span.ezfp-add-tag', function(event){ ")
                        sb.Append("      var mid = $(this).parents('div.item').last().attr('data-id'); ")
                        sb.Append("     window.external.doSelectPicture(mid, 2); ")
                        sb.Append("     window.external.doAddNewTagToMedia(); ")
                        sb.Append("     event.stopPropagation(); ")
                        sb.Append("  }).on('click', 'div.ezfp-loadnext', function(){ ")
                        sb.Append("     doShowEZFPLoading(1, ezfp_next_page); ")
                        sb.Append("  }).on('click', 'div.ezfp-loadprev', function(){ ")
                        sb.Append("     doShowEZFPLoading(2, ezfp_prev_page); ")
                        ' The checkbox image switches on at once, before the host is asked to
                        ' purge.
                        sb.Append("  }).on('click', 'img.ezfp-dupecheck', function(){ ")
                        sb.Append("     $(this).attr('src','../graphics/ezfp_checkbox_on.png'); ")
                        sb.Append("     window.external.doPurgeDuplicateImages($(this).parents('div.item').last().attr('data-id'), $(this).parents('div.item').last().attr('data-position')); ")
                        sb.Append("}); ")

                        doAddEditableFieldEvents(sb, 1, True)
                        doAddTagEventListeners(sb, True, "", "$(this).parents('div.item').last()", False, "_td")
                        doAddMediaFilterListeners(sb, 1, True)
                        doAddImageBreadCrumbListeners(sb, 1, True)

                        ' g_EZFPMessage is shown only once: it is embedded in this page's script
                        ' and then cleared.
                        If g_EZFPMessage.Trim.Length > 0 Then
                            sb.Append("  showEZFPInfoMessage(""" & g_EZFPMessage & """); ")
                            g_EZFPMessage = ""
                        End If

                        doAddSelectable(sb, mediaTypes.picture, True)
                        doAddImagePageMenuClickEventHandlers(sb, True)
                        doAddPageNavClickEventHandlers(sb, "window.external.doNavigateImagePage($(this).attr('data-page'))", True)
                        doAddPageNavDynClickEventHandlers(sb, "ezfp_pageprevhandler", "doShowEZFPLoading(2, $(this).attr('data-page'))", True)
                        doAddPageNavDynClickEventHandlers(sb, "ezfp_pagenexthandler", "doEZFPScrollToBottom();", True)
                        doAddHeaderMenuEvents(sb, True)

                        doAddPageNavEvents(sb, True)

                        sb.Append("});")
                        sb.Append("</script>")

                        If g_UseImageISOLayout Then
                            sb.Append("<script type='text/javascript'>")

                            ' Runs after each Isotope layout. It marks the layout complete,
                            ' scrolls to ezfp_highlight_id if that item is off screen and then
                            ' clears the id, and rescans for visible images after 100 ms. The
                            ' prepend path sets ezfp_highlight_id from lastPageID.
                            sb.Append("function doLayoutComplete(){ ")
                            sb.Append("      ezfpLayoutComplete = 1; ")
                            sb.Append("      ezfp_iso_container_height = 0; ")
                            If frmSettings.chkSmoothScrolling.Checked Then
                                sb.Append("  $('#maincontainer').getNiceScroll().resize();")
                            End If
                            sb.Append("      if(ezfp_highlight_id > -1){")
                            sb.Append("          var pElement = document.getElementById(ezfp_highlight_id + ""_td""); if (pElement != null){if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#' + ezfp_highlight_id + '_td', 100);}  }")
                            sb.Append("          ezfp_highlight_id = -1;")
                            sb.Append("      }")
                            sb.Append("      setTimeout(function(){ezfp_is_image_visible();}, 100); ")
                            sb.Append("}")

                            ' getSortData parses data-position as a base-10 integer. The prepend
                            ' path re-sorts by original-order.
                            sb.Append("$('#container').isotope({itemSelector: '.item', onLayout: doLayoutComplete, animationEngine: 'best-available', masonry: {columnWidth: 10}, itemPositionDataEnabled: true, ")
                            sb.Append("  getSortData : {")
                            sb.Append("    position : function ( $elem ) {")
                            sb.Append("      return parseInt( $elem.attr('data-position'), 10 );")
                            sb.Append("    }")
                            sb.Append("  }")
                            sb.Append("}); ")
                            ' Removes the item whose data-id matches from the filtered items
                            ' Isotope keeps.
                            sb.Append("function removeIsotopeItem(id){")
                            sb.Append("var $sortedItems = $('#container').data('isotope').$filteredAtoms; ")
                            sb.Append("$sortedItems.each(function(){")
                            sb.Append("  if (id == $(this).attr('data-id')){")
                            sb.Append("      $('#container').isotope( 'remove', $(this) );")
                            sb.Append("  }")
                            sb.Append("});}")

                            sb.Append("</script>")

                        End If
                    End If

                    sb.Append("</body></html>")

                    doMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, Me, swipeImageWeb, If(iLastImagePage = 2, 0, -1))
                    bLoadingImagePage = False

                    ' The page is written to images.htm in the local temp folder and loaded from
                    ' there. The loop pumps messages until bWebWait is cleared elsewhere or
                    ' elapsedTime() passes 3, so a page that never signals does not block forever.
                    QuickWriteFile(LocalAppDataTempFolder & "\images.htm", sb.ToString, False, False)
                    bWebWait = True
                    webnav(WebBrowser2, LocalAppDataTempFolder & "\images.htm")
                    elapsedTimerInit()
                    Do While bWebWait
                        If elapsedTime() > 3 Then
                            Exit Do
                        End If
                        DoEvents(False)
                    Loop
                    bDoingAutoRefreshPictures = False
                    doHideTagImage()
                    ' RunWorkerAsync throws when the worker is already busy, hence the IsBusy
                    ' check. The content-count worker below uses the same guard.
                    If bgwDidYYouKnow.IsBusy = False Then
                        bgwDidYYouKnow.RunWorkerAsync(2)
                    End If

                Else
                    If (frmMediaInfo.Visible = True) Then
                        frmMediaInfo.Close()
                    End If

                    DoEvents(False)

                    ' The fragment goes inside a single-quoted JavaScript string passed to $(), so
                    ' it is run through EscapeHTML first.
                    htmlstring = sb.ToString

                    htmlstring = EscapeHTML(htmlstring)

                    ' Any exception from a script call skips the rest of this block and is
                    ' discarded. The method then goes on with Me.Refresh below.
                    Try
                        execJSScript(WebBrowser2, "moreType='I';", False)
                        ' Type 1 appends the next page: the next-page pointer moves to page + 1,
                        ' or 0 on the last page, and the new items are added with Isotope's
                        ' appended. Type 2 prepends the previous page: the pointer moves to page -
                        ' 1, ezfp_highlight_id is set so doLayoutComplete can scroll back, and
                        ' Isotope reloads and re-sorts in original order.
                        Select Case loadmoreType
                            Case 1
                                execJSScript(WebBrowser2, "ezfp_next_page=" & IIf(page + 1 <= xCurrentPage, page + 1, 0) & ";", False)

                                If page + 1 <= xCurrentPage Then
                                    execJSScript(WebBrowser2, "$('#ezfppagenavnext').attr('data-page', '" & page + 1 & "');", False)
                                End If

                                execJSScript(WebBrowser2, "var $newItems = $('" & htmlstring & "'); $('#container').append($newItems).isotope( 'appended', $newItems);", False)
                            Case 2
                                execJSScript(WebBrowser2, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)

                                If page - 1 > 0 Then
                                    execJSScript(WebBrowser2, "$('#ezfppagenavprev').attr('data-page', '" & page - 1 & "');", False)
                                End If

                                If g_imageDisplayObject.lastPageID > -1 Then
                                    execJSScript(WebBrowser2, "ezfp_highlight_id = " & g_imageDisplayObject.lastPageID & ";", False)
                                End If

                                execJSScript(WebBrowser2, "var $newItems = $('" & htmlstring & "'); $('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)
                        End Select

                        ' Moves the active page-number style to this page's link.
                        execJSScript(WebBrowser2, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
                        execJSScript(WebBrowser2, "$('#pagenav" & page & "').addClass('ezfp_pagenavactive');", False)

                        sb.Clear()
                        DoEvents(False)
                        ' The loading placeholders are refreshed for the new page. The loading
                        ' icon shows again when more pages remain in that direction, and a forward
                        ' load on the last page sets ezfp_last_page.
                        Select Case loadmoreType
                            Case 1
                                doUpdateLoadingNextDiv(WebBrowser2, page, xCurrentPage)
                                If page < xCurrentPage Then
                                    execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                                Else
                                    execJSScript(WebBrowser2, "ezfp_last_page = true;", False)
                                End If
                            Case 2
                                doUpdateLoadingPrevDiv(WebBrowser2, page, xCurrentPage)
                                If page > 1 Then
                                    execJSScript(WebBrowser2, "doShowEZFPLoadingIcon();", False)
                                End If
                        End Select

                        ' Running initColorbox again lets the new anchors join the gallery.
                        ' ezfp_loadingmore goes back to 0, and the visibility scan loads the
                        ' thumbnails now on screen.
                        execJSScript(WebBrowser2, "initColorbox();", False)
                        execJSScript(WebBrowser2, "ezfp_loadingmore = 0;", False)

                        execJSScript(WebBrowser2, "ezfp_is_image_visible();", False)

                        doHideTagImage()

                        ' A pending view change is applied now: view 1 maps to
                        ' doImageViewToggle(0) and view 2 to doImageViewToggle(1). Other views are
                        ' left as they are.
                        If bEZFPImageViewChanged = True Then
                            bEZFPImageViewChanged = False
                            Select Case imagePageView
                                Case 1
                                    doImageViewToggle(0)
                                Case 2
                                    doImageViewToggle(1)
                            End Select
                        End If

                        If frmSettings.chkSmoothScrolling.Checked Then
                            execJSScript(WebBrowser2, "$('.slick-viewport').getNiceScroll().resize();", False)
                            execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().resize();", False)
                        End If

                        If ezfpImageDetailFieldsChangedEvent = True Then
                            ezfpImageDetailFieldsChangedEvent = False
                            ' For each changed field name, elements with class ezfp-d plus the
                            ' lower-cased name are shown if the name is in the imagedetailfields
                            ' setting and hidden otherwise; then Isotope re-lays out. Changed
                            ' "Rating,Size" with setting "Rating" shows .ezfp-drating and hides
                            ' .ezfp-dsize. Contains compares exact strings.
                            Dim _changeArray() As String = Split(ezfpImageDetailFields, ",")
                            Dim show As String() = Split(getConfigValueByParam("imagedetailfields"), ",")
                            For Each _change In _changeArray
                                execJSScript(WebBrowser2, "$("".ezfp-d" & LCase(_change) & """)" & If(show.Contains(_change), ".show();", ".hide();"), False)
                            Next
                            execJSScript(WebBrowser2, "$('#container').isotope('reLayout');", False)
                        End If

                        doRemoveNextPrevPageButtons(page, xCurrentPage, WebBrowser2)

                    Catch ex As Exception

                    End Try

                End If

                Me.Refresh()

                displayStatus("", False, -1, False)
                sb = Nothing
            End If

            ' Thumbnail work is launched when thumbWorker holds entries, on every kind of call
            ' that reaches this point.
            If thumbWorker.Count > 0 Then
                doLaunchImageThumbnailProcess(False)
            End If

            ' Only a fresh load of page 1 triggers these checks. A background refresh runs when 1
            ' to 10 pictures are shown. A matching-content count runs when exactly one picture
            ' shows outside a search, with the setting on and the worker idle.
            If genthumbsonly = False And loadmore = False And page = 1 Then
                If EZFPCurrentMediaInfo_Images.Count > 0 And EZFPCurrentMediaInfo_Images.Count <= 10 Then
                    doBackgroundImageRefreshCheck()
                End If
                If EZFPCurrentMediaInfo_Images.Count = 1 AndAlso bHasPictureSearchCriteria = False AndAlso frmSettings.chkSearchForMatchingContent.Checked AndAlso bgwContentCountByFolder.IsBusy = False Then
                    bgwContentCountByFolder.RunWorkerAsync(frmSettings.txtVideoFileTypes.Text)
                End If
            End If

            'create next image page navigation item here

            If page < xCurrentPage And genthumbsonly = False And loadmoreType <> 2 Then
                ' The next page is prepared only when one exists, outside thumbnail-only and
                ' prepend loads, and not during an Isotope layout switch. With caching on, page
                ' and totalpages are set on g_imageDisplayObject before doCacheNextImagePage runs.
                ' Without caching, cachenavpage is set to page + 1 and tmrNavImages starts with
                ' key 11.
                If bChangingPictureISOLayout = False Then
                    If g_imageDisplayObject.chkImagePageCaching = True Then
                        g_imageDisplayObject.page = page
                        g_imageDisplayObject.totalpages = xCurrentPage
                        doCacheNextImagePage()
                    Else
                        cachenavpage = page + 1
                        ezfpImageNavigationData.key = 11
                        tmrNavImages.Enabled = True

                    End If
                End If
            End If

            'restore focus to main window after picture load
            WebBrowser2.Focus()

            ' Both flags are reset only on runs that reach this point, so
            ' bChangingPictureISOLayout covers one load.
            bloadingPictures = False
            bChangingPictureISOLayout = False

            doAfterImagePageLoad()

            ' The duplicate-search message shows once per search, because bFindImgDuplicatesMsg is
            ' cleared when it is shown.
            If bFindImgDuplicates And bPageHasImages Then
                If bFindImgDuplicatesMsg = True Then
                    bFindImgDuplicatesMsg = False
                    frmEZFPMessageBox.showEZFPMsgBox("Duplicate searching complete" & vbCrLf & vbCrLf & "Click the <b>Keep this image</b> checkbox above the image you want to keep and you'll be prompted to confirm deletion of its duplicates." & vbCrLf & vbCrLf & "All tags will be combined and assigned to the images that are kept.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If

            End If

        End If

' Target of the GoTo in the empty-folder branch when search keywords are present. Ordinary runs
' fall through to it and end.
skipDirCheck:
    End Sub

End Class
