''' <summary>
''' Routes tag and keyword actions from the user interface to shared state and storage. It prompts
''' for new tag values, rebuilds a tag category's value list in searchCrit, and adds, flags, deletes
''' or clears keywords on the media info form, tag presets and the search page. It also positions
''' the shared tooltip form. Each searchCrit slot is a Collection whose first item is a header built
''' from a flag letter, UDELIM and the category name, followed by values keyed by themselves;
''' lookup, rebuild and add-to-media all read it that way. Most keyword actions branch on medType (1
''' media file, 2 tag preset, 3 search page) and on the current mediaType, then pass the matching
''' global dictionary to addToAssignedKeywords, deleteAssignedKeywords or loadAssignedKeywords.
''' </summary>
Module mdlGlobalEvents
    ' Lists the values of a rebuilt tag category by media count instead of by name.
    Private showSortedByCounts As Boolean = False

    ''' <summary>
    ''' Asks for one or more tags for a category and returns them in a dictionary keyed by the
    ''' formatted tag, so each tag appears once. The entry is split on semicolons, and each piece is
    ''' trimmed and passed through formatTag. Pieces that end up empty are dropped; for example
    ''' "red; ;blue;red" gives two entries, red and blue, if formatTag leaves those words unchanged.
    ''' A blank entry returns an empty dictionary, which callers loop over without a check.
    ''' </summary>
    Public Function doGlobalPromptForNewTagValues(ByVal category As String) As Dictionary(Of String, String)
        Dim result As String
        Dim opennewvalues As New Dictionary(Of String, String)
        Dim c As String

        result = frmEZFPMessageBox.showEZFPInputBox("Separate multiple tags with a ; semi-colon", "Add new tag to " & category, "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel)

        ''do not allow empty string
        result = result.Trim
        ' An entry of only spaces is empty after the trim, so no split happens and the empty
        ' dictionary is returned.
        If result.Length > 0 Then
            For Each c In Split(result, ";")
                c = c.Trim
                c = formatTag(c, False)
                ' The length test comes after formatTag, so it applies to the text that will
                ' actually be stored.
                If c.Length > 0 Then
                    ' The default Dictionary comparer is case-sensitive, so "Red" and "red" are
                    ' both kept as separate keys.
                    If Not opennewvalues.ContainsKey(c) Then
                        opennewvalues.Add(c, c)
                    End If
                End If
            Next

        End If
        Return opennewvalues
    End Function

    ''' <summary>
    ''' Asks for confirmation, then clears recently used tags and rebuilds their category so it no
    ''' longer lists them. Answering No changes nothing.
    ''' </summary>
    Public Sub doGlobalClearRecentTags()
        If frmEZFPMessageBox.showEZFPMsgBox("Clear all recently used tags?",
                              MsgBoxStyle.Question, MsgBoxStyle.YesNo,
                              "EazyFlixPix") = MsgBoxResult.Yes Then

            doClearRecentlyUsedTags("")
            doGlobalRebuildRecentTagUIList()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the recent-tags category in searchCrit and reloads its tree node. Both flags are
    ''' set before the rebuild, so the quick search menu and the tag menu strip both know their
    ''' recent-tag entries changed.
    ''' </summary>
    Public Sub doGlobalRebuildRecentTagUIList()
        Dim catIdx As Integer

        ' Categories are addressed by position in searchCrit, so the index is looked up by name
        ' each time. The node id "tg_" plus this index ties the tree node to the same slot.
        catIdx = mdlGlobalEvents.getTagCategoryIdxByName(EZFP_RECENT_TAGS)
        bRebuildQuickSearchMenu = True
        frmMain.g_TagMenuStrip.recentTagsChanged = True

        ' Rebuilding first means searchCrit already holds the new list when the node is reloaded
        ' below.
        mdlGlobalEvents.doRebuildPageTagValuesByCategory(EZFP_RECENT_TAGS, catIdx)
        'update the ui
        frmMain.doTagNodeLoadJSONData("tg_" & catIdx, True)
    End Sub
    ''' <summary>
    ''' Returns the 0-based position of the first category in searchCrit whose header, after
    ''' doParseAssignmentAndTagCategory has processed it, equals category. String.Equals without a
    ''' comparer is ordinal, so the match is case-sensitive. Returns -1 when searchCrit is Nothing
    ''' or nothing matches, so callers must check before indexing.
    ''' </summary>
    Public Function getTagCategoryIdxByName(ByVal category As String) As Integer
        Dim f As Integer
        Dim retval As Integer

        retval = -1
        If Not IsNothing(searchCrit) Then
            For f = 0 To searchCrit.Count - 1
                Dim key As String = ""
                ' Item(1) is the first element of the 1-based Collection, which
                ' doRebuildPageTagValuesByCategory always fills with the header.
                Dim s As String = searchCrit(f).Item(1)

                ' The raw header goes in as s, and the comparison below uses whatever this call
                ' leaves in s; key is not read afterwards.
                doParseAssignmentAndTagCategory(key, s)
                If s.Equals(category) Then
                    retval = f
                    ' Exit For keeps the first match when two headers parse to the same name.
                    Exit For
                End If
            Next f

        End If
        Return retval

    End Function
    ''' <summary>
    ''' Prompts for new values in the category at catIdx and saves each one through
    ''' addNewTagValueToCategory. It then rebuilds the category from the database and reloads its
    ''' tree node. Cancelling or entering nothing gives an empty dictionary, so nothing is saved,
    ''' but the rebuild and reload still run.
    ''' </summary>
    Public Sub doGlobalAddNewTagValue(ByVal catIdx As Integer)

        Dim category As String = searchCrit(catIdx).Item(1)
        Dim opennewvalues As Dictionary(Of String, String)
        Dim k As Integer

        Dim assignmentName As String = ""
        ' After this call category holds the parsed name. That form is used for the prompt title,
        ' the save and the rebuild.
        doParseAssignmentAndTagCategory(assignmentName, category)

        opennewvalues = mdlGlobalEvents.doGlobalPromptForNewTagValues(category)

        'save the new entries in the database
        For k = 0 To opennewvalues.Count - 1
            ' The prompt already removed duplicates, so each distinct value is saved once.
            addNewTagValueToCategory(opennewvalues.Values(k), category, True, False)
        Next
        mdlGlobalEvents.doRebuildPageTagValuesByCategory(category, catIdx)
        'update the ui
        frmMain.doTagNodeLoadJSONData("tg_" & catIdx, True)

    End Sub
    ''' <summary>
    ''' Reloads the category at catIdx from the searchcriteria table. The old collection is replaced
    ''' by a new one whose first item is a header made of one flag letter, UDELIM and the category
    ''' name, followed by each distinct non-blank stored value. The flag is N by default, M when the
    ''' category's multiple setting is X, P when its exclude setting is X, and B when both are; for
    ''' example, both settings X gives "B" + UDELIM + category. It ends by calling
    ''' buildTagCategoryContent with an empty filter.
    ''' </summary>
    Public Sub doRebuildPageTagValuesByCategory(ByVal category As String, ByVal catIdx As Integer)
        Dim strAppend As String
        Dim isMultple As Boolean
        Dim recentTags As IOrderedQueryable(Of searchcriteria)

        strAppend = "N"

        'comform a multiple setting yet?
        If getConfigValueByParam("searchtagsettings:M:" & category) = "X" Then
            strAppend = "M"
        End If

        'confirm exclude setting
        If getConfigValueByParam("searchtagsettings:P:" & category) = "X" Then
            ' Exclude is checked after multiple, so both settings together give B instead of P
            ' replacing M.
            If strAppend = "M" Then
                strAppend = "B"
            Else
                strAppend = "P"
            End If
        End If

        ' A fresh Collection drops everything listed before, so values removed from the database
        ' do not survive a rebuild.
        searchCrit(catIdx) = Nothing
        searchCrit(catIdx) = New Collection
        ' The header is keyed by the category name, which makes it Item(1) and also makes
        ' Contains(category) true.
        searchCrit(catIdx).Add(strAppend + UDELIM + category, category)

        ' The recent-tags category is ordered by ID with the highest first. Every other category
        ' is ordered alphabetically by value1.
        If category = EZFP_RECENT_TAGS Then
            recentTags =
                From recset In db.searchcriteria
                Where recset.movie = "SEARCHTAGINFO" AndAlso
                        recset.category = category
                Select recset Order By recset.ID Descending

        Else
            recentTags =
                From recset In db.searchcriteria
                Where recset.movie = "SEARCHTAGINFO" AndAlso
                        recset.category = category
                Select recset Order By recset.value1

        End If

        ' isMultple is True only when the config value is exactly "X".
        isMultple = If(getConfigValueByParam("toggleUserMultipleTagIndicator") = "X", True, False)
        If recentTags.Count > 0 Then
            For Each rec As searchcriteria In recentTags
                ' Contains checks the Collection's keys, which are the values themselves, so a
                ' repeated value keeps its first position and Add never meets a duplicate key,
                ' which would raise an error. Collection keys compare without regard to case, so
                ' "Dog" after "dog" is skipped. A value equal to the category name is also
                ' skipped, because it matches the header's key.
                If Trim(rec.value1) <> "" AndAlso searchCrit(catIdx).Contains(rec.value1) = False Then
                    searchCrit(catIdx).Add(rec.value1, rec.value1)
                End If
            Next
        End If
        recentTags = Nothing
        ' The media letter is M for movies and P for every other mediaType. The last argument is
        ' True only when the multiple-tag indicator is off and showSortedByCounts is True.
        buildTagCategoryContent("", catIdx, IIf(mediaType = mediaTypes.movies, "M", "P"), 0, (isMultple = False AndAlso showSortedByCounts = True))

    End Sub
    ''' <summary>
    ''' Regenerates one category's content with the filter text f instead of the empty filter the
    ''' rebuild uses. It passes webbrowserKey where the rebuild passes 0.
    ''' </summary>
    Public Sub doGlobalFilterTagCategory(f As String, catIdx As Integer, webbrowserKey As Integer)

        buildTagCategoryContent(f, catIdx, IIf(mediaType = mediaTypes.movies, "M", "P"), webbrowserKey)

    End Sub
    Public Sub doGlobalShowTagImage(ByVal d As Integer, ByVal itm As Integer, ByVal tpath As String, ByRef frm As Form)
        showTagImage(d, itm, tpath, frm, False)
    End Sub

    ''' <summary>
    ''' Closes the tag image form only when it is showing. Its owner, or frmMain when it has none,
    ''' is brought to front first so an application window is on top once the image form closes.
    ''' </summary>
    Public Sub doGlobalHideTagImage()
        If frmTagImage.Visible Then
            If Not IsNothing(frmTagImage.Owner) Then
                frmTagImage.Owner.BringToFront()
            Else
                frmMain.BringToFront()
            End If
            frmTagImage.Close()
        End If
    End Sub
    ''' <summary>
    ''' Maps a code to one of two switches: 0 and 1 set and clear g_bypassKeyboardShortcuts, and 2
    ''' and 3 set and clear g_bypassKeyboardShortcutsAllowPlayer. Each code touches only its own
    ''' switch, and any other value leaves both unchanged.
    ''' </summary>
    Public Sub doGlobalToggleKeyboardNav(i As Integer)

        Select Case i
            Case 0
                g_bypassKeyboardShortcuts = True
            Case 1
                g_bypassKeyboardShortcuts = False
            Case 2
                g_bypassKeyboardShortcutsAllowPlayer = True
            Case 3
                g_bypassKeyboardShortcutsAllowPlayer = False
        End Select

    End Sub
    Public Sub doGlobalConfigureTags()
        doConfigureTags()

    End Sub
    ''' <summary>
    ''' Adds the value at position itm of category d to the target chosen by medType: 1 is the media
    ''' info form's current movie or picture, 2 is the current tag preset on VideoSearch, and 3 is
    ''' the search page. Nothing is added when g_Keywords already has the lowercased value as a key,
    ''' or for medType or mediaType values not listed. showCursor(0) runs in every case.
    ''' </summary>
    Public Sub doGlobalAddTagToMedia(ByVal d As Integer, ByVal itm As Integer, ByRef wb As EZFP_Webbrowser, ByRef g_Keywords As Dictionary(Of String, String), ByRef medType As Integer)
        Dim keyword As String
        Dim assignmentName As String = ""
        Dim tagcategory As String
        Dim newcategories As Dictionary(Of String, String)
        Dim rebuildCatList As Boolean

        ' itm is a 1-based Collection position. Position 1 is the header, so values start at 2.
        keyword = searchCrit(d).Item(itm)
        tagcategory = searchCrit(d).Item(1)
        rebuildCatList = True

        doParseAssignmentAndTagCategory(assignmentName, tagcategory)
        ' The lookup lowercases the keyword, so it only finds entries whose keys are stored in
        ' lower case.
        If Not g_Keywords.ContainsKey(LCase(keyword)) Then

            newcategories = New Dictionary(Of String, String)
            ' The value is trimmed and its double quotes removed before it becomes both key and
            ' value; for example, the stored value  "Blue"  becomes Blue.
            newcategories.Add(Replace(Trim(keyword), """", ""), Replace(Trim(keyword), """", ""))
            Select Case medType
                Case 1
                    Select Case mediaType
                        Case mediaTypes.movies
                            frmMediaInfo.addTagsToMovie(newcategories, rebuildCatList)
                        Case mediaTypes.pictures
                            frmMediaInfo.addTagsToPicture(newcategories, rebuildCatList)
                    End Select
                Case 2
                    ' add tags to search page
                    With VideoSearch
                        Select Case mediaType
                            Case mediaTypes.movies
                                ' A preset target is appendPreset joined to the trimmed preset
                                ' name. Movie presets use code 4 and picture presets code 5, while
                                ' the search page uses 2 and 3 with the fixed name EZFPUTIL.
                                addToAssignedKeywords(g_Keywords, .appendPreset & Trim(.currentContentTagPreset), 4, False, newcategories, wb, True, False, True, False, False, False, False, -1, -1, False)
                            Case mediaTypes.pictures
                                addToAssignedKeywords(g_Keywords, .appendPreset & Trim(.currentContentTagPreset), 5, False, newcategories, wb, True, False, True, False, False, False, False, -1, -1, False)
                        End Select
                    End With
                Case 3
                    Select Case mediaType
                        Case mediaTypes.movies
                            ' rebuildCatList is passed here, in the position where the preset
                            ' calls pass False.
                            addToAssignedKeywords(g_Keywords, "EZFPUTIL", 2, False, newcategories, wb, True, False, True, False, False, rebuildCatList, False, -1, -1, False)
                        Case mediaTypes.pictures
                            addToAssignedKeywords(g_Keywords, "EZFPUTIL", 3, False, newcategories, wb, True, False, True, False, False, rebuildCatList, False, -1, -1, False)
                    End Select
            End Select

        End If

        showCursor(0)
    End Sub
    ''' <summary>
    ''' Changes how one search-page keyword is matched, or runs a quick search from the media info
    ''' form. For flags 2 to 4, id is the keyword's position in the sorted key list of the current
    ''' search dictionary, and a copy is built with that one entry renamed. Flag 2 appends
    ''' EZFP_EXACT_TAG, flag 3 swaps the exact marker for EZFP_EXCLUDE_TAG, and flag 4 strips the
    ''' exclude marker. So flags 2, 3 and 4 in turn take dog to dog plus the exact marker, then to
    ''' dog plus the exclude marker, then back to dog.
    ''' </summary>
    Public Sub doGlobalflagKeyword(ByVal flag As Integer, id As Integer)

        Dim newchecked As New Dictionary(Of String, String)
        Dim lstKeywords As List(Of String)

        'EXCLUDE=4
        'EXACT=3
        'INCLUDE=2

        'NULL=1
        If flag > 1 Then
            Select Case mediaType
                Case mediaTypes.movies
                    lstKeywords = g_movieSearchKeywords.Keys.ToList
                    ' The keys are sorted with the default string comparison, so the caller must
                    ' number keywords in this same order. An id outside 0 to Count-1 raises an
                    ' error.
                    lstKeywords.Sort()

                    ' The loop reads the original dictionary and writes into a new one, so no
                    ' dictionary is changed while it is being enumerated. Every other entry is
                    ' copied unchanged.
                    For Each kvp In g_movieSearchKeywords
                        If kvp.Key = lstKeywords.Item(id) Then
                            'this one is checked - change its status now

                            Select Case flag
                                Case 4
                                    ' Replace removes every occurrence of the marker, not only one
                                    ' at the end of the key.
                                    newchecked.Add(Replace(kvp.Key, EZFP_EXCLUDE_TAG, ""), Replace(kvp.Value, EZFP_EXCLUDE_TAG, ""))
                                Case 3
                                    newchecked.Add(Replace(kvp.Key, EZFP_EXACT_TAG, "") & EZFP_EXCLUDE_TAG, Replace(kvp.Value, EZFP_EXACT_TAG, "") & EZFP_EXCLUDE_TAG)
                                Case 2
                                    newchecked.Add(kvp.Key & EZFP_EXACT_TAG, kvp.Value & EZFP_EXACT_TAG)
                            End Select

                        Else
                            newchecked.Add(kvp.Key, kvp.Value)
                        End If
                    Next

                    ' doing a search page operation
                    With VideoSearch
                        ' The rebuilt copy is passed as the new set, with the fourth argument True
                        ' as in the clear operations.
                        addToAssignedKeywords(g_movieSearchKeywords, "EZFPUTIL", 2, True, newchecked, .wbMediaInfo, False, False, False, False, False, True, False, -1, -1, False)
                    End With
                Case mediaTypes.picture
                    lstKeywords = g_pictureSearchKeywords.Keys.ToList
                    lstKeywords.Sort()

                    For Each kvp In g_pictureSearchKeywords
                        If kvp.Key = lstKeywords.Item(id) Then
                            'this one is checked - change its status now

                            Select Case flag
                                Case 4
                                    newchecked.Add(Replace(kvp.Key, EZFP_EXCLUDE_TAG, ""), Replace(kvp.Value, EZFP_EXCLUDE_TAG, ""))
                                Case 3
                                    newchecked.Add(Replace(kvp.Key, EZFP_EXACT_TAG, "") & EZFP_EXCLUDE_TAG, Replace(kvp.Value, EZFP_EXACT_TAG, "") & EZFP_EXCLUDE_TAG)
                                Case 2
                                    newchecked.Add(kvp.Key & EZFP_EXACT_TAG, kvp.Value & EZFP_EXACT_TAG)
                            End Select

                        Else
                            newchecked.Add(kvp.Key, kvp.Value)
                        End If
                    Next
                    ' doing a search page operation
                    With VideoSearch
                        addToAssignedKeywords(g_pictureSearchKeywords, "EZFPUTIL", 3, True, newchecked, .wbMediaInfo, False, False, False, False, False, True, False, -1, -1, False)
                    End With

            End Select
            ' Exit Sub keeps the quick search below from also running after a flag change.
            Exit Sub
        End If
        ' Flags of 1 or less run a quick search on the media info keywords. The last argument is
        ' True only for flag 1.
        Select Case mediaType
            Case mediaTypes.movies
                With frmMediaInfo
                    quickSearchByKeyword(g_movieInfoKeywords, "EZFPUTIL", 2, id, .wbMediaInfo, IIf(flag = 1, True, False))
                End With
            Case mediaTypes.pictures
                With frmMediaInfo
                    quickSearchByKeyword(g_pictureInfoKeywords, "EZFPUTIL", 3, id, .wbMediaInfo, IIf(flag = 1, True, False))
                End With
        End Select

    End Sub
    ''' <summary>
    ''' Removes the keyword at sorted position i from the target chosen by medType. For medType 1, a
    ''' single shown item goes through deleteAssignedKeywords. A multiple selection is handled file
    ''' by file: each selected file's keywords are loaded, the key is removed and the rest is
    ''' written back. The key is then dropped from the shared list, which is written under
    ''' EZFPMULTI. The form caption names each file during the loop and is restored afterwards.
    ''' </summary>
    Public Sub doGlobalDeleteTag(i As Integer, ByRef medType As Integer)
        Dim key As String
        Dim movieSelectedParam As videoSelectedParams
        Dim fileloc As String
        Dim lstKeywords As List(Of String)
        Dim startingCaption As String
        Dim checked As Dictionary(Of String, String)
        Dim selpicture As pictures

        Select Case medType
            Case 1
                Select Case mediaType
                    Case mediaTypes.movies
                        lstKeywords = g_movieInfoKeywords.Keys.ToList
                        lstKeywords.Sort()

                        key = lstKeywords.Item(i)
                        ' A non-empty currentContentInfo means one item is shown, so the per-file
                        ' loop is skipped.
                        If frmMediaInfo.currentContentInfo <> "" Then
                            'delete this keyword from the assignation
                            With frmMediaInfo
                                ' For clips the clip ID is passed, and when a playlist is showing,
                                ' the playlist ID found from that clip is passed too. Every other
                                ' case passes -1 for both.
                                deleteAssignedKeywords(g_movieInfoKeywords,
                                                       .currentContentInfo,
                                               2,
                                               i,
                                               .wbMediaInfo,
                                               If(frmMediaInfo.currentContentType = mediaTypes.clips, frmMediaInfo.currentContentID, -1),
                                               If(bShowingPlaylist And frmMediaInfo.currentContentType = mediaTypes.clips, doGetPlaylistIDByClipID(CInt(frmMediaInfo.currentContentID), currentplaylist), -1))
                                Select Case frmMediaInfo.currentContentType
                                    Case mediaTypes.movie, mediaTypes.clips
                                        ' The cast page is re-initialised only for movies and
                                        ' clips while the form is visible, using
                                        ' g_movieInfoKeywords as it stands after the delete.
                                        If .Visible = True Then .doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                                End Select
                            End With


                            Exit Sub
                        End If

                        startingCaption = frmMediaInfo.Text
                        checked = New Dictionary(Of String, String)

                        ' g_videoSelectedParams is walked through its Keys collection, so each
                        ' selected entry is visited once.
                        For scnt = 0 To g_videoSelectedParams.Count - 1

                            'need to list all keywords checked so far

                            movieSelectedParam = g_videoSelectedParams(g_videoSelectedParams.Keys(scnt))
                            fileloc = movieSelectedParam.fullpath & movieSelectedParam.filename

                            frmMediaInfo.Text = "Updating " & fileloc & "..."
                            ' checked is reused for every file, so it is emptied before each load.
                            checked.Clear()
                            loadAssignedKeywords(fileloc, checked, searchCrit, frmMediaInfo.wbMediaInfo, 2, False, True, "", False)

                            ' Dictionary.Remove returns False without error when the key is
                            ' absent, so files lacking the keyword are written back with the same
                            ' keywords.
                            checked.Remove(key)

                            With frmMediaInfo
                                ' The fourth argument is True exactly when removing the key left
                                ' the file with no keywords. The same dictionary serves as both
                                ' arguments.
                                addToAssignedKeywords(checked, fileloc, 2, IIf(checked.Count = 0, True, False), checked, .wbMediaInfo, True, True, False, True, False, True, False, -1, -1, False)
                            End With

                        Next

                        ' The shared list loses the key only after every file is updated, and it
                        ' is then written with the same empty-check rule.
                        g_movieInfoKeywords.Remove(key)
                        addToAssignedKeywords(g_movieInfoKeywords, "EZFPMULTI", 2, IIf(g_movieInfoKeywords.Count = 0, True, False), g_movieInfoKeywords, frmMediaInfo.wbMediaInfo, True, True, False, False, False, True, False, -1, -1, False)

                        frmMediaInfo.Text = startingCaption

                    Case mediaTypes.picture

                        If frmMediaInfo.currentContentInfo <> "" Then
                            'delete this keyword from the assignation
                            deleteAssignedKeywords(g_pictureInfoKeywords,
                                                   currentPicture,
                                                   3,
                                                   i,
                                                   frmMediaInfo.wbMediaInfo,
                                                   -1,
                                                   -1)
                            Exit Sub
                        End If
                        startingCaption = frmMediaInfo.Text
                        checked = New Dictionary(Of String, String)
                        ' In the picture branch the key is looked up only after the single-item
                        ' check, because deleteAssignedKeywords takes the index i directly.
                        lstKeywords = g_pictureInfoKeywords.Keys.ToList
                        lstKeywords.Sort()
                        key = lstKeywords.Item(i)

                        ' The selected pictures come from filtering tblPictures on its selected
                        ' flag, not from g_videoSelectedParams.
                        For Each selpicture In tblPictures.FindAll(Function(t) t.selected)

                            'need to list all keywords checked so far

                            fileloc = selpicture.fullpath & selpicture.filename

                            frmMediaInfo.Text = "Updating " & fileloc & "..."
                            checked.Clear()
                            loadAssignedKeywords(fileloc, checked, searchCrit, frmMediaInfo.wbMediaInfo, 3, False, True, "", False)

                            checked.Remove(key)

                            With frmMediaInfo
                                addToAssignedKeywords(checked, fileloc, 3, IIf(checked.Count = 0, True, False), checked, .wbMediaInfo, True, True, False, True, False, True, False, -1, -1, False)
                            End With

                        Next

                        g_pictureInfoKeywords.Remove(key)
                        addToAssignedKeywords(g_pictureInfoKeywords, "EZFPMULTI", 3, IIf(g_pictureInfoKeywords.Count = 0, True, False), g_pictureInfoKeywords, frmMediaInfo.wbMediaInfo, True, True, False, False, False, True, False, -1, -1, False)

                        frmMediaInfo.Text = startingCaption

                End Select
            ' Presets pass the same index to deleteAssignedKeywords, with code 4 for movies and 5
            ' for pictures.
            Case 2
                ' deleting tag from search page
                Select Case mediaType
                    Case mediaTypes.movies
                        With VideoSearch
                            deleteAssignedKeywords(g_moviePresetKeywords,
                                             .appendPreset & Trim(.currentContentTagPreset),
                                             4,
                                             i,
                                             .wbMediaInfo,
                                             -1,
                                             -1)

                        End With
                    Case mediaTypes.pictures
                        With VideoSearch
                            deleteAssignedKeywords(g_picturePresetKeywords,
                                                   .appendPreset & Trim(.currentContentTagPreset),
                                                   5,
                                                   i,
                                                   .wbMediaInfo,
                                                   -1,
                                                   -1)

                        End With
                End Select

            ' The search page uses the fixed name EZFPUTIL with code 2 for movies and 3 for
            ' pictures.
            Case 3
                Select Case mediaType
                    Case mediaTypes.movies
                        With VideoSearch
                            deleteAssignedKeywords(g_movieSearchKeywords,
                                                   "EZFPUTIL",
                                                   2,
                                                   i,
                                                   .wbMediaInfo,
                                                   -1,
                                                   -1)
                        End With
                    Case mediaTypes.pictures
                        With VideoSearch
                            deleteAssignedKeywords(g_pictureSearchKeywords,
                                                   "EZFPUTIL",
                                                   3,
                                                   i,
                                                   .wbMediaInfo,
                                                   -1,
                                                   -1)
                        End With
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Splits a keyword dictionary by applying isTagCast to each value. With clearCast True it
    ''' returns the entries that are not cast; with False it returns only the cast entries. Empty
    ''' input gives an empty dictionary.
    ''' </summary>
    Public Function parseCastOrTagsFromKeywords(_infoKeywords As Dictionary(Of String, String), clearCast As Boolean) As Dictionary(Of String, String)
        Dim castOrTags As New Dictionary(Of String, String)
        For Each kvp In _infoKeywords
            Select Case clearCast
                ' list all values that are not MEDPEOPLE - these are either clip name or tags
                Case True
                    If Not isTagCast(kvp.Value, False, False) Then
                        If Not castOrTags.ContainsKey(kvp.Key) Then
                            castOrTags.Add(kvp.Key, kvp.Value)
                        End If
                    End If
                Case Else
                    ' just list the cast
                    If isTagCast(kvp.Value, False, False) Then
                        If Not castOrTags.ContainsKey(kvp.Key) Then
                            castOrTags.Add(kvp.Key, kvp.Value)
                        End If
                    End If

            End Select

        Next
        Return castOrTags
    End Function
    ''' <summary>
    ''' Clears keywords for the target chosen by medType, asking first except on the search page.
    ''' For movies on the media info form, the entries of the kind not being cleared are saved first
    ''' and passed back in after the emptied list is written: clearing cast saves the tags, and
    ''' clearing tags saves the cast. Afterwards the current item's keywords are reloaded into the
    ''' shared dictionary.
    ''' </summary>
    Public Sub doGlobalClearKeywords(ByRef medType As Integer, Optional ByVal clearCast As Boolean = False)
        Dim fileloc As String
        Dim startingCaption As String
        Dim oldRemovedTags As New Dictionary(Of String, String)

        Select Case medType
            Case 1
                ' to clear keywords

                Select Case mediaType
                    Case mediaTypes.movies
                        If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to clear all " & If(clearCast, "cast", "tags") & "?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        ' This must run before Clear, because it reads the entries about to be
                        ' cleared.
                        oldRemovedTags = parseCastOrTagsFromKeywords(g_movieInfoKeywords, clearCast)

                        g_movieInfoKeywords.Clear()

                        Select Case frmMediaInfo.currentContentType
                            Case mediaTypes.clips
                                ''' addToAssignedKeywords takes in current movie and selected tags and writes the new keyword list to disk while also comparing against oldchecked and removing uneeded tags from the database

                                With frmMediaInfo
                                    ' re-add removed tags here so the clips list that could not be removed to disk is still preserved on the search page
                                    addToAssignedKeywords(g_movieInfoKeywords, .currentContentInfo, 15, True, g_movieInfoKeywords, .wbMediaInfo, True, False, False, False, False, True, False, .currentContentID, -1, False)
                                    ' Clips use code 15 and pass currentContentID in the position
                                    ' that the other content types fill with -1.
                                    addToAssignedKeywords(g_movieInfoKeywords, .currentContentInfo, 15, False, oldRemovedTags, .wbMediaInfo, True, False, False, False, False, True, False, .currentContentID, -1, False)
                                    If clearCast AndAlso .Visible = True Then
                                        .doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                                    End If
                                End With
                            ' Folders and categories use the same pair of calls with code 2, and
                            ' the cast page is reset with 0 and Nothing instead of the keyword
                            ' list.
                            Case mediaTypes.videofolder, mediaTypes.videocategory, mediaTypes.videomultifolder
                                With frmMediaInfo
                                    addToAssignedKeywords(g_movieInfoKeywords, .currentContentInfo, 2, True, g_movieInfoKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                    addToAssignedKeywords(g_movieInfoKeywords, .currentContentInfo, 2, False, oldRemovedTags, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                    If clearCast AndAlso .Visible = True Then
                                        .doInitCastPage(0, "[NONE]", Nothing)
                                    End If
                                End With
                            Case mediaTypes.movie
                                ' A single movie is written under currentMovie, not
                                ' currentContentInfo.
                                addToAssignedKeywords(g_movieInfoKeywords, currentMovie, 2, True, g_movieInfoKeywords, frmMediaInfo.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                addToAssignedKeywords(g_movieInfoKeywords, currentMovie, 2, False, oldRemovedTags, frmMediaInfo.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                If clearCast AndAlso frmMediaInfo.Visible = True Then
                                    frmMediaInfo.doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                                End If
                            Case mediaTypes.multipleselection
                                startingCaption = frmMediaInfo.Text
                                ' Each selected video file gets the emptied list. The saved set is
                                ' not passed in this loop.
                                For scnt = 0 To g_videoSelectedParams.Count - 1
                                    fileloc = g_videoSelectedParams.Item(g_videoSelectedParams.Keys(scnt)).fullpath & g_videoSelectedParams.Item(g_videoSelectedParams.Keys(scnt)).filename
                                    frmMediaInfo.Text = "Updating " & fileloc & "..."

                                    addToAssignedKeywords(g_movieInfoKeywords, fileloc, 2, True, g_movieInfoKeywords, frmMediaInfo.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                Next
                                frmMediaInfo.Text = startingCaption

                            ' The three description types take no action here, so for movies they
                            ' only reach the reload below.
                            Case mediaTypes.categorydescription
                            Case mediaTypes.imagefolderdescription
                            Case mediaTypes.videofolderdescription
                        End Select
                        ' The reload runs for every movie content type and uses currentMovie.
                        loadAssignedKeywords(currentMovie, g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, 2, True, False, "", False)

                    Case mediaTypes.picture
                        ' For pictures the prompt always says tags, and all entries are cleared
                        ' with no cast split.
                        If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to clear all tags?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        g_pictureInfoKeywords.Clear()
                        Select Case frmMediaInfo.currentContentType
                            Case mediaTypes.picture
                                With frmMediaInfo
                                    addToAssignedKeywords(g_pictureInfoKeywords, .currentContentInfo, 3, True, g_pictureInfoKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                End With
                            Case mediaTypes.multipleselection
                            Case mediaTypes.categorydescription, mediaTypes.imagefolderdescription, mediaTypes.videofolderdescription
                                With frmMediaInfo
                                    addToAssignedKeywords(g_pictureInfoKeywords, .currentContentInfo, 3, True, g_pictureInfoKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                                End With
                        End Select

                        ' A multiple selection of pictures is handled after the Select, writing
                        ' the emptied list to each selected picture.
                        If frmMediaInfo.currentContentType = mediaTypes.multipleselection Then
                            startingCaption = frmMediaInfo.Text

                            For Each selpicture In tblPictures.FindAll(Function(t) t.selected)
                                fileloc = selpicture.fullpath & selpicture.filename
                                frmMediaInfo.Text = "Updating " & fileloc & "..."
                                addToAssignedKeywords(g_pictureInfoKeywords, fileloc, 3, True, g_pictureInfoKeywords, frmMediaInfo.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)

                            Next

                            frmMediaInfo.Text = startingCaption

                        End If
                        loadAssignedKeywords(currentPicture, g_pictureInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, 3, True, False, "", False)

                End Select

            ' For presets the list is cleared, written empty under the preset name, then reloaded
            ' from storage.
            Case 2
                'if deleting from preset form (searchService)
                Select Case mediaType
                    Case mediaTypes.movies
                        If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to clear all tags for this tag group?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        g_moviePresetKeywords.Clear()
                        With VideoSearch
                            addToAssignedKeywords(g_moviePresetKeywords, .appendPreset & Trim(.currentContentTagPreset), 4, True, g_moviePresetKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                            loadAssignedKeywords(.appendPreset & Trim(.currentContentTagPreset), g_moviePresetKeywords, searchCrit, .wbMediaInfo, 4, True, False, "", False)
                        End With


                    Case mediaTypes.pictures

                        If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to clear all tags for this tag group?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                        g_picturePresetKeywords.Clear()
                        With VideoSearch
                            addToAssignedKeywords(g_picturePresetKeywords, .appendPreset & Trim(.currentContentTagPreset), 5, True, g_picturePresetKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)

                            loadAssignedKeywords(.appendPreset & Trim(.currentContentTagPreset), g_picturePresetKeywords, searchCrit, .wbMediaInfo, 5, True, False, "", False)
                        End With
                End Select
            ' The search page is cleared without a confirmation prompt.
            Case 3
                ' to clear the search page - here we want the search result to finish and reload the page with no search criteria
                Select Case mediaType
                    Case mediaTypes.movies
                        g_movieSearchKeywords.Clear()
                        With VideoSearch
                            addToAssignedKeywords(g_movieSearchKeywords, "EZFPUTIL", 2, True, g_movieSearchKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                            loadAssignedKeywords("EZFPUTIL", g_movieSearchKeywords, searchCrit, .wbMediaInfo, 2, True, False, "", False)
                        End With
                    Case mediaTypes.pictures
                        g_pictureSearchKeywords.Clear()
                        With VideoSearch
                            addToAssignedKeywords(g_pictureSearchKeywords, "EZFPUTIL", 3, True, g_pictureSearchKeywords, .wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                            loadAssignedKeywords("EZFPUTIL", g_pictureSearchKeywords, searchCrit, .wbMediaInfo, 3, True, False, "", False)
                        End With
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Adds tags typed by the user, separated by semicolons, to the target chosen by medType.
    ''' Nothing, blank text, and the text "type here to add tag" in any letter case are ignored.
    ''' Each piece is trimmed and kept once, comparing with case, so "cat; dog;cat" adds cat and
    ''' dog, while "Cat;cat" adds both.
    ''' </summary>
    Public Sub doGlobalAddNewTagToMedia(tag As String, ByRef medType As Integer)
        Dim newkeywords As Dictionary(Of String, String)
        Dim k As Integer
        Dim kw As String

        If IsNothing(tag) Then Exit Sub
        If tag.Trim.Length = 0 Then Exit Sub

        If LCase(tag.Trim).Equals("type here to add tag") Then Exit Sub

        newkeywords = New Dictionary(Of String, String)
        For Each s In Split(tag, ";")
            kw = s.Trim
            If kw.Length > 0 AndAlso newkeywords.ContainsKey(kw) = False Then
                newkeywords.Add(kw, kw)

            End If

        Next

        ' medType=1 - tag being added to media file
        ' medType=2 - tag being added to tag Preset
        ' medType=3 - tag being added to Search Page
        Select Case medType
            Case 1
                Select Case mediaType
                    Case mediaTypes.movies
                        frmMediaInfo.addTagsToMovie(newkeywords, True)
                    Case mediaTypes.pictures
                        frmMediaInfo.addTagsToPicture(newkeywords, True)
                End Select
                ' For media files, each new tag is also passed to updateUncategorizedTags. The
                ' second argument is True for every tag but the last, so three tags give True,
                ' True, False.
                For k = 0 To newkeywords.Count - 1
                    updateUncategorizedTags(newkeywords.Values(k), IIf(k = newkeywords.Count - 1, False, True), False)
                Next

            Case 2
                Select Case mediaType
                    Case mediaTypes.movies
                        With VideoSearch
                            addToAssignedKeywords(g_moviePresetKeywords, .appendPreset & Trim(.currentContentTagPreset), 4, False, newkeywords, .wbMediaInfo, True, False, True, False, False, False, False, -1, -1, False)
                        End With
                    Case mediaTypes.pictures
                        With VideoSearch
                            addToAssignedKeywords(g_picturePresetKeywords, .appendPreset & Trim(.currentContentTagPreset), 5, False, newkeywords, .wbMediaInfo, True, False, True, False, False, False, False, -1, -1, False)
                        End With
                End Select
            Case 3
                Select Case mediaType
                    Case mediaTypes.movies
                        With VideoSearch
                            ' The search page passes True in the position where the preset calls
                            ' pass False.
                            addToAssignedKeywords(g_movieSearchKeywords, "EZFPUTIL", 2, False, newkeywords, .wbMediaInfo, True, False, True, False, False, True, False, -1, -1, False)
                        End With
                    Case mediaTypes.pictures
                        With VideoSearch
                            addToAssignedKeywords(g_pictureSearchKeywords, "EZFPUTIL", 3, False, newkeywords, .wbMediaInfo, True, False, True, False, False, True, False, -1, -1, False)
                        End With
                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Shows the shared tooltip form with text tt, either near the mouse (position 0) or centred
    ''' above (1) or below (3) myControl. Any other position with a control keeps the form's current
    ''' location, apart from the edge correction. A "~" in the text becomes a line break. Empty or
    ''' trimmed-empty text returns without showing anything.
    ''' </summary>
    Public Sub doGlobalShowEZFPTooltip(ByRef myform As Form, _
                                       ByVal tt As String, _
                                       Optional alwayson As Boolean = False, _
                                       Optional secondsToShow As Integer = 4, _
                                       Optional ByVal showImmediately As Boolean = False, _
                                       Optional ByVal _position As Integer = 0, _
                                       Optional ByVal myControl As Control = Nothing)

        Dim instance As frmEZFPTooltip

        ' Closing a visible tip first means only one tooltip is shown at a time.
        If frmEZFPTooltip.Visible Then doGlobalHideEZFPTooltip()
        frmEZFPTooltip.Label1.Text = ""
        ' If setting the text fails, the routine returns with the label left empty.
        Try
            If Not IsNothing(tt) Then
                frmEZFPTooltip.Label1.Text = tt.Trim
            End If
        Catch ex As Exception
            Return
        End Try

        If frmEZFPTooltip.Label1.Text = "" Then Exit Sub

        frmEZFPTooltip.Label1.Text = frmEZFPTooltip.Label1.Text.Replace("~", vbNewLine)

        frmEZFPTooltip.Label1.Visible = True
        frmEZFPTooltip.Label1.BringToFront()
        frmEZFPTooltip.Label1.Refresh()
        frmEZFPTooltip.Refresh()
        instance = frmEZFPTooltip

        ' A positive position needs a control to measure, so without one the tip falls back to the
        ' cursor placement.
        If _position > 0 AndAlso IsNothing(myControl) Then
            _position = 0
        End If

        Select Case _position
            Case 0

                ' The tip goes 10 px right of the cursor, or to its left when it would pass the
                ' working area's right edge.
                If Cursor.Position.X + 10 + frmEZFPTooltip.Width > Screen.FromControl(myform).WorkingArea.Right Then
                    instance.Left = Cursor.Position.X - frmEZFPTooltip.Width
                Else
                    instance.Left = Cursor.Position.X + 10
                End If

                ' The tip normally sits 20 px below the cursor. If that would pass the bottom, it
                ' is placed its height plus 20 above the cursor.
                If Cursor.Position.Y + 20 + frmEZFPTooltip.Height > Screen.FromControl(myform).WorkingArea.Bottom Then
                    instance.Top = Cursor.Position.Y - 20 - frmEZFPTooltip.Height
                Else
                    instance.Top = Cursor.Position.Y + 20
                End If

            Case Else
                Dim disppoint As Point
                Dim ctlloc As Rectangle

                ' calculate from control position

                disppoint = myControl.PointToScreen(New Point(0, 0))
                ctlloc = New Rectangle(disppoint.X, disppoint.Y, myControl.Width, myControl.Height)

                Select Case _position
                    Case 1
                        ' Half the width difference centres the tip on the control. "/" gives a
                        ' Double, which is rounded half to even when stored in Left; for example,
                        ' a control 100 wide and a tip 151 wide give -25.5, which becomes -26.
                        instance.Left = disppoint.X + ((ctlloc.Width - frmEZFPTooltip.Width) / 2)
                        ' A 10 px gap is kept between the tip and the control's top edge; position
                        ' 3 uses the same gap below the bottom edge.
                        instance.Top = disppoint.Y - frmEZFPTooltip.Height - 10
                    Case 3
                        instance.Left = disppoint.X + ((ctlloc.Width - frmEZFPTooltip.Width) / 2)
                        instance.Top = disppoint.Y + ctlloc.Height + 10
                    Case Else

                End Select

                ' do the edges
                If instance.Right > Screen.FromControl(myform).WorkingArea.Right Then
                    instance.Left -= instance.Right - Screen.FromControl(myform).WorkingArea.Right

                End If
                If instance.Left < Screen.FromControl(myform).WorkingArea.Left Then
                    instance.Left = Screen.FromControl(myform).WorkingArea.Left

                End If
                If instance.Bottom > Screen.FromControl(myform).WorkingArea.Bottom Then
                    instance.Top -= instance.Bottom - Screen.FromControl(myform).WorkingArea.Bottom

                End If
                If instance.Top < Screen.FromControl(myform).WorkingArea.Top Then
                    instance.Top = Screen.FromControl(myform).WorkingArea.Top

                End If

        End Select


        ' The tooltip form keeps the calling form and the alwayson setting for its own code to
        ' use.
        frmEZFPTooltip.myButtonForm = myform
        frmEZFPTooltip.alwayson = alwayson
        ' An always-on tip is shown at once with False. Otherwise secondsToShow is stored, and
        ' either Timer2 is enabled or the tip is shown at once with True.
        If alwayson = True Then
            instance.doShowMyTip(False)
        Else
            instance.secondsToShow = secondsToShow
            If Not showImmediately Then
                instance.Timer2.Enabled = True
            Else
                instance.doShowMyTip(True)
            End If
        End If
        instance = Nothing

    End Sub
    ''' <summary>
    ''' Closes the tooltip when visible. Any exception from closing is swallowed, so callers,
    ''' including the show routine, carry on.
    ''' </summary>
    Public Sub doGlobalHideEZFPTooltip()
        Try
            If frmEZFPTooltip.Visible Then frmEZFPTooltip.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the picture with this ID in tblPictures and shows it through doShowMaxMediaThumbnail,
    ''' using fullpath joined to filename. If no picture has that ID, nothing happens.
    ''' </summary>
    Public Sub doGlobalShowMaxPicture(id As Integer, Optional ByVal fastdropin As Boolean = False)
        Dim lstPictures As pictures

        fastdropin = False
        lstPictures = tblPictures.Find(Function(t) t.ID = id)

        If Not IsNothing(lstPictures) Then
            doShowMaxMediaThumbnail(lstPictures.fullpath & lstPictures.filename, lstPictures.ID, False, fastdropin)
        End If


    End Sub

End Module
