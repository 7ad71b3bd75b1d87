' Reorders clips within a video playlist, builds the HTML page-number strip for paged media views,
' and turns folder and tag check events into searches or tag application. A reorder first fills
' the shared g_clipPositionParams with the clip, its playlist, and its current and target 1-based
' positions. It then moves the clip one slot at a time: each step swaps two entries of
' g_ezfpVideoObject, writes their new positions to the videoplaylists table and to both
' WebBrowser3 pages, and only the final step re-sorts the isotope layout. Positions depend on
' g_videoplaylistsort.asc: ascending maps position p to index p-1, and descending maps it to
' Count-p. The pager lists the first, last and current pages plus up to six neighbours, with
' ellipses across gaps. The tag and folder handlers keep the checked collections for the current
' media type up to date before they search or apply tags.
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Windows Declarations"


#End Region

#Region "Controls"

#End Region

#Region "Public Sub Routines"

    ''' <summary>
    ''' Entry point for a drag-and-drop move: _newposition is the 1-based target slot as the page
    ''' shows it. Any exception, such as a key that is not in g_ezfpVideoObject, ends the move with
    ''' nothing reported.
    ''' </summary>
    Public Sub doDraggablePlaylistReorder(ByVal _selectedVideoClipKey As Integer, _newposition As Integer)

        If _selectedVideoClipKey > -1 Then
            Try
                g_clipPositionParams.clipID = g_ezfpVideoObject(_selectedVideoClipKey).clipid
                g_clipPositionParams.playlistID = g_ezfpVideoObject(_selectedVideoClipKey).playlistid
                ' The current position must be in the same 1-based, sort-direction-aware numbering
                ' as _newposition, because doRepositionClipInPlaylistEvent compares the two
                ' directly.
                g_clipPositionParams.currentposition = getCurrentPositionOfSelectedVideoClipKey(_selectedVideoClipKey)
                g_clipPositionParams.newposition = _newposition

                'Now attempt to reposition
                doRepositionClipInPlaylistEvent()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Moves the clip from currentposition to newposition as a chain of single-slot swaps, not one
    ''' jump, so the clips in between each shift by one.
    ''' </summary>
    Public Sub doRepositionClipInPlaylistEvent()

        If g_clipPositionParams.currentposition <> g_clipPositionParams.newposition Then
            Dim klast As Integer
            ' Moving down the list, e.g. from 2 to 5: klast=4, so k runs 2,3,4 and the steps are
            ' 2→3, 3→4, 4→5. Each step sets newposition one past currentposition, and
            ' doRepositionClipInPlaylist then advances currentposition.
            If g_clipPositionParams.currentposition < g_clipPositionParams.newposition Then
                klast = g_clipPositionParams.newposition - 1
                For k = g_clipPositionParams.currentposition To klast
                    g_clipPositionParams.newposition = g_clipPositionParams.currentposition + 1
                    ' The For bounds are fixed at loop start, so overwriting newposition inside
                    ' the loop does not change the pass count. The True argument skips the isotope
                    ' refresh on every pass but the last (k = klast).
                    doRepositionClipInPlaylist(If(k = klast, False, True)) 'Only update sort data on last pass
                Next
            Else
                ' Moving up the list, e.g. from 5 to 2: klast=3, so k runs 5,4,3 and the steps are
                ' 5→4, 4→3, 3→2.
                klast = g_clipPositionParams.newposition + 1
                For k = g_clipPositionParams.currentposition To klast Step -1
                    g_clipPositionParams.newposition = g_clipPositionParams.currentposition - 1
                    doRepositionClipInPlaylist(If(k = klast, False, True)) 'Only update sort data on last pass
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Performs a single step: it swaps the entries at currentposition and newposition and then
    ''' publishes both new positions. It relies on currentposition and newposition already being set
    ''' in g_clipPositionParams.
    ''' </summary>
    Public Sub doRepositionClipInPlaylist(Optional ByVal bypassSortDataUpdate As Boolean = False)

        ' A target outside 1..Count does nothing, and currentposition also stays unchanged, so any
        ' later step in the chain repeats the same out-of-range target.
        If g_clipPositionParams.newposition >= 1 And g_clipPositionParams.newposition <= g_ezfpVideoObject.Count Then

            Dim mnewposition As Integer = 0

            Dim videoClipIndexCurrent As Integer
            Dim videoClipIndexNew As Integer

            ' Converts 1-based display positions into zero-based indices of g_ezfpVideoObject.
            ' When descending with Count=10, position 3 maps to index 7, and position 1 maps to
            ' the last index.
            Select Case g_videoplaylistsort.asc
                Case True
                    videoClipIndexCurrent = g_clipPositionParams.currentposition - 1
                    videoClipIndexNew = g_clipPositionParams.newposition - 1
                Case Else
                    videoClipIndexCurrent = g_ezfpVideoObject.Count - g_clipPositionParams.currentposition
                    videoClipIndexNew = g_ezfpVideoObject.Count - g_clipPositionParams.newposition
            End Select

            'swap video objects
            swapVideoClipObjects(g_ezfpVideoObject.Keys(videoClipIndexCurrent), g_ezfpVideoObject.Keys(videoClipIndexNew))

            'now iterate through _ezfpVideoObject, updating position value
            Dim x As Integer
            Dim videoClipKey As Integer
            Dim i As Integer
            Dim wb As EZFP_Webbrowser

            ' Only the two swapped indices get new positions, since every other entry keeps its
            ' slot.
            For x = 0 To g_ezfpVideoObject.Count - 1
                videoClipKey = x
                Select Case videoClipKey
                    Case videoClipIndexCurrent, videoClipIndexNew
                        'NOTE: x is zero based counter, while dictionary key is the actual video clipID
                        If g_videoplaylistsort.asc = True Then
                            ' These lines invert the earlier mapping: ascending gives index x →
                            ' position x+1, and descending gives Count-x, so index 7 of 10 is
                            ' position 3 again.
                            mnewposition = x + 1
                        Else
                            mnewposition = g_ezfpVideoObject.Count - x
                        End If

                        'udpate video clip order
                        ExecSQL("UPDATE videoplaylists SET position = " & mnewposition & " WHERE ID = " & g_ezfpVideoObject.Keys(x))

                        'update video clip position in both webpages
                        For i = 1 To 2
                            ' The same two jQuery updates go to the main form's browser and to the
                            ' embedded player's browser, so both lists show the same numbering.
                            If i = 1 Then
                                wb = Me.WebBrowser3
                            Else
                                wb = frmEmbeddedWMP.WebBrowser3
                            End If
                            ' Rewrites the visible counter of the item and its data-position
                            ' attribute. The isotope sort reads that attribute when updateSortData
                            ' runs.
                            execJSScript(wb, "$('#itmplay" & g_ezfpVideoObject.Keys(x).ToString & "_cnt').html('" & mnewposition & "');", False)
                            execJSScript(wb, "$('#ezfp-vc" & g_ezfpVideoObject.Keys(x).ToString & "').attr('data-position', " & mnewposition & ");", False)
                        Next
                End Select
            Next

            ' Only the last step of a chain reaches this block. It re-reads sort data, re-lays out
            ' the list and re-applies the position sort in both browsers.
            If bypassSortDataUpdate = False Then
                execJSScript(Me.WebBrowser3, "$('#container').isotope('updateSortData', $('.item') ); $('#container').isotope('reLayout');", True)
                execJSScript(Me.WebBrowser3, "$('#container').isotope({ " & getVideoPlaylistIsoSortBy() & " });", True)
                ' After 300 ms, the main browser scrolls the moved item into view, and only when
                ' isScrolledIntoView reports it as hidden. The embedded player's browser gets no
                ' scroll.
                execJSScript(Me.WebBrowser3, "setTimeout(function(){var pElement = document.getElementById(""ezfp-vc" & g_clipPositionParams.playlistID.ToString & """); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#ezfp-vc" & g_clipPositionParams.playlistID.ToString & "', 100);}},300)", False)

                execJSScript(frmEmbeddedWMP.WebBrowser3, "$('#container').isotope('updateSortData', $('.item') ); $('#container').isotope('reLayout');", False)
                execJSScript(frmEmbeddedWMP.WebBrowser3, "$('#container').isotope({ " & getVideoPlaylistIsoSortBy() & " });", False)
            End If

            ' Commits the step, so the next pass of the chain starts from the slot this clip now
            ' occupies.
            g_clipPositionParams.currentposition = g_clipPositionParams.newposition

        End If

    End Sub

    ''' <summary>
    ''' Builds the isotope options fragment. LCase turns the Boolean into a JavaScript literal,
    ''' giving for example "sortBy : 'position', sortAscending : false".
    ''' </summary>
    Private Function getVideoPlaylistIsoSortBy() As String

        Return "sortBy : 'position', sortAscending : " & LCase(g_videoplaylistsort.asc.ToString)

    End Function


    ''' <summary>
    ''' Returns the 1-based display position of the given key, or 1 when the key is not present or
    ''' the collection is empty.
    ''' </summary>
    Private Function getCurrentPositionOfSelectedVideoClipKey(ByVal _selectedVideoClipKey As Integer) As Integer

        Dim k, kstart, kend, kstep As Integer

        getCurrentPositionOfSelectedVideoClipKey = 1

        ' The scan direction follows the sort order. Because keys are unique, the position found
        ' is the same either way.
        Select Case g_videoplaylistsort.asc
            Case True
                kstart = 0
                kend = g_ezfpVideoObject.Count - 1
                kstep = 1
            Case Else
                kstart = g_ezfpVideoObject.Count - 1
                kend = 0
                kstep = -1
        End Select

        For k = kstart To kend Step kstep
            If _selectedVideoClipKey = g_ezfpVideoObject.Keys(k) Then
                ' Uses the same index-to-position rule as doRepositionClipInPlaylist. For example,
                ' when descending with Count=8, a key at index 5 is position 3.
                getCurrentPositionOfSelectedVideoClipKey = If(g_videoplaylistsort.asc = True, k + 1, g_ezfpVideoObject.Count - k)
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Handles the menu command for moving a clip. It asks the user for a numeric target and then
    ''' runs the same stepwise move as the drag path.
    ''' </summary>
    Private Sub ChangePositionInPlaylistToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePositionInPlaylistToolStripMenuItem.Click

        ' Positions are counted over the loaded entries of g_ezfpVideoObject, so moves are refused
        ' while only part of the playlist is loaded.
        If g_PlaylistParams.isFullyLoaded = False Then
            frmEZFPMessageBox.showEZFPMsgBox("You must be viewing the entire playlist to move items", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        If selectedVideoClipKey > -1 Then
            Try
                g_clipPositionParams.clipID = g_ezfpVideoObject(selectedVideoClipKey).clipid
                g_clipPositionParams.playlistID = g_ezfpVideoObject(selectedVideoClipKey).playlistid
                g_clipPositionParams.currentposition = getCurrentPositionOfSelectedVideoClipKey(selectedVideoClipKey)

                'Set selection criteria
                frmEZFPMessageBox.doSetNumberSelectionCriteria(g_clipPositionParams.currentposition, g_ezfpVideoObject.Count, 1, 0, 1.0, False)

                ' The input box is limited by the preceding criteria to 1..Count, starting at the
                ' current position. A reply that CInt cannot convert throws and is caught, so no
                ' move happens.
                g_clipPositionParams.newposition = CInt(frmEZFPMessageBox.showEZFPInputBox("Enter a new position between 1 and " & g_ezfpVideoObject.Count & ":", "Change position", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", True, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False))

                'Now attempt to reposition
                doRepositionClipInPlaylistEvent()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the custom thumbnail dialog modally, in multi-file mode when more than one grid row is
    ''' selected.
    ''' </summary>
    Public Sub doCreateCustomVideoThumbnail()

        frmCustomThumbnail.txtVideoName.ShortcutsEnabled = True

        If videogrid_getSelectedGridRowsCount() > 1 Then
            frmCustomThumbnail.bmultifile = True
        Else
            frmCustomThumbnail.bmultifile = False
        End If

        Call frmCustomThumbnail.ShowDialog()

    End Sub

    ''' <summary>
    ''' Treats the dictionary as a set of page numbers with key equal to value, so a page that is
    ''' added twice appears once.
    ''' </summary>
    Private Sub addToPages(ByRef pages As Dictionary(Of Integer, Integer), ByRef page As Integer)

        If pages.ContainsKey(page) = False Then
            pages.Add(page, page)
        End If

    End Sub

    ''' <summary>
    ''' Appends pager HTML to pageNav for the given page out of totpgs pages. typ 0 reads the video
    ''' continuous-scroll setting, and any other value reads the picture setting.
    ''' </summary>
    Public Sub doBuildPageNavigation(ByRef pageNav As System.Text.StringBuilder, ByVal page As Integer, ByVal totpgs As Integer, ByVal typ As Integer)

        Dim h, i, mpage As Integer, mpages As New Dictionary(Of Integer, Integer), prevPg As String = "", nextPg As String = ""
        Dim z As Integer
        Dim pagelinklimit As Integer = 6
        Dim halftotal As Integer = CInt(pagelinklimit / 2)
        Dim d As Integer = 0
        Dim j As Integer = 0
        Dim u As Integer = 0
        Dim k As Integer = 0
        ' In continuous-scroll mode, prev and next carry dedicated handler classes. When scroll-up
        ' is not allowed, prev falls back to the ordinary page handler.
        Dim bcontinuousscroll As Boolean = If(typ = 0, frmSettings.chkVidContScroll.Checked, frmSettings.chkPicContScroll.Checked)
        '# Navigation - seek pages

        Try

            If bcontinuousscroll = True Then

                If page > 1 Then

                    If frmSettings.chkAllowScrollUp.Checked = True Then
                        prevPg = "<span id='ezfppagenavprev' class='ezfp_pagenav ezfp_pageprevhandler' data-page='" & page - 1 & "'>« prev</span>"
                    Else
                        prevPg = "<span id='ezfppagenavprev' class='ezfp_pagenav ezfp_pagehandler' data-page='" & page - 1 & "'>« prev</span>"
                    End If

                End If

                If page < totpgs Then
                    nextPg = "<span id='ezfppagenavnext' style='margin-left:4px;' class='ezfp_pagenav ezfp_pagenexthandler' " &
                            "data-page='" & page + 1 & "'>next »</span>"
                End If

            Else

                ' Without continuous scroll, prev and next are plain page links that use the same
                ' handler as the numbered pages.
                If page > 1 Then prevPg = "<span id='ezfppagenavprev' class='ezfp_pagenav ezfp_pagehandler' data-page='" & page - 1 & "'>« prev</span>"
                If page < totpgs Then nextPg = "<span id='ezfppagenavnext' style='margin-left:4px;' class='ezfp_pagenav ezfp_pagehandler' data-page='" & page + 1 & "'>next »</span>"

            End If

            ' The first, last and current pages are always present. The neighbour loops below
            ' therefore stop before reaching page 1 or totpgs rather than adding them again.
            mpage = 1
            addToPages(mpages, mpage)
            addToPages(mpages, totpgs)
            addToPages(mpages, page)

            '# First get prev's
            z = page - 1
            ' Collects up to halftotal (3) pages below the current one. d counts the pages added
            ' and j holds the lowest one, for the compensation step below.
            For h = z To page - halftotal Step -1
                'First do previous page links from current page
                If h <= 1 Then
                    Exit For
                Else
                    d = d + 1
                    addToPages(mpages, h)
                    j = h
                End If
            Next

            '# Then get Next's
            For i = page + 1 To page + halftotal
                ' Collects up to 3 pages above the current one. u counts the pages added and k
                ' holds the highest one.
                If i >= totpgs Then
                    Exit For
                Else
                    u = u + 1
                    addToPages(mpages, i)
                    k = i
                End If
            Next

            '# Make adjustment if needed
            If d < halftotal Then
                '# Try going ahead of the current page
                Dim thefirstnext As Integer = k + 1
                ' Near the start, the unused lower quota moves upward: with page=2 and totpgs=20,
                ' d=0, u=3 and k=5, so pages 6..8 are added and the set becomes 1-8 and 20.
                Dim thelastnext As Integer = k + (pagelinklimit - (d + u))
                For h = thefirstnext To thelastnext
                    If h >= totpgs Then
                        Exit For
                    Else
                        addToPages(mpages, h)
                    End If
                Next
            ElseIf u < halftotal Then
                '# Try adding to prev pages
                Dim thefirstprev As Integer = j - 1
                ' Near the end, the unused upper quota moves downward: with page=19 and totpgs=20,
                ' d=3, j=16 and u=0, so pages 15..13 are added and the set becomes 1, 13-20.
                Dim thelastprev As Integer = j - (pagelinklimit - (d + u))
                For h = thefirstprev To thelastprev Step -1
                    If h <= 1 Then
                        Exit For
                    Else
                        addToPages(mpages, h)
                    End If
                Next

            End If

            ' The page numbers are re-added in ascending order, so the loop below can read Values
            ' by index in sorted order.
            Dim mpg As List(Of Integer) = mpages.Keys.ToList()

            mpg.Sort()

            mpages.Clear()

            For Each i In mpg
                addToPages(mpages, i)
            Next

            ' The Trim check keeps the prev link out on page 1, where prevPg stays empty.
            If prevPg.Trim.Length > 0 Then
                pageNav.Append(prevPg)
            End If

            For h = 0 To mpages.Count - 1

                ' An ellipsis goes before the last page when it does not follow the previous entry
                ' directly, e.g. 13 then 20. The Count-1 > 0 test keeps a single-entry set from
                ' reading index h-1.
                If h = mpages.Count - 1 AndAlso mpages.Count - 1 > 0 AndAlso mpages.Values(h - 1) < mpages.Values(h) - 1 Then
                    pageNav.Append(" <span class='ezfp_pagenavspace'>...</span>")
                End If

                ' The current page is rendered as an active span with no handler class or
                ' data-page, so it is not a link.
                If mpages.Values(h) = page Then
                    pageNav.Append(" <span id='pagenav" & mpages.Values(h) & "' class='ezfp_pagenavactive'>" & mpages.Values(h) & "</span>")
                Else
                    pageNav.Append(" <span id='pagenav" & mpages.Values(h) & "' class='ezfp_pagenav ezfp_pagehandler' data-page='" & mpages.Values(h) & "'>" & mpages.Values(h) & "</span>")
                End If
                ' An ellipsis also goes after page 1 when the next entry is not page 2, e.g. 1
                ' then 7 when viewing page 10.
                If h = 0 AndAlso mpages.Count - 1 > 0 AndAlso mpages.Values(h + 1) > mpages.Values(h) + 1 Then
                    pageNav.Append(" <span class='ezfp_pagenavspace'>...</span>")
                End If

            Next

            If nextPg.Trim.Length > 0 Then
                pageNav.Append(nextPg)
            End If


        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Runs a search from the checked folders of the active media type. A lone category node shows
    ''' that category instead of searching.
    ''' </summary>
    Public Sub doFolderSelectedSearch()
        With Me

            Select Case mediaType
                Case ezfpMediaType.video
                    'If a single category is selected, show that category. Currently, you can only search one node for a category
                    If vidcheckedfolders.Count = 1 Then

                        ' The checked-folder collections are indexed from 1, so Item(1) is the
                        ' only entry here.
                        Dim s As String = vidcheckedfolders.Item(1).ToString

                        If s.Contains(EZFP_CATEGORY) Then
                            ' A category node string holds the EZFP_CATEGORY marker in the part
                            ' before UDELIM. Removing the marker leaves the category name.
                            Dim category As String = Split(s.ToString, UDELIM)(0).Replace(EZFP_CATEGORY, "")
                            clearSearchFilters(True, False, False, True, False, False)
                            ' This flag is set before doShowCategory, and the method returns
                            ' without running performMediaSearch.
                            g_BypassFolderNodeClear = True
                            doShowCategory(category)
                            Exit Sub
                        End If
                    End If
                    ' When nothing is checked but earlier video search criteria are still active,
                    ' the filters are cleared so the search that follows is unfiltered.
                    If vidcheckedfolders.Count = 0 And vidcheckedtags.Count = 0 And bHasVideoSearchCriteria = True Then
                        clearSearchFilters(True, False, False, False, False, False)
                    End If
                Case ezfpMediaType.images
                    'If a single category is selected, show that category. Currently, you can only search one node for a category
                    If piccheckedfolders.Count = 1 Then

                        Dim s As String = piccheckedfolders.Item(1).ToString

                        If s.Contains(EZFP_CATEGORY) Then
                            Dim category As String = Split(s.ToString, UDELIM)(0).Replace(EZFP_CATEGORY, "")
                            clearSearchFilters(True, False, False, True, False, False)
                            g_BypassFolderNodeClear = True
                            doShowCategory(category)
                            Exit Sub
                        End If
                    End If
                    ' The picture branch detects a leftover search from filterpics being
                    ' "SEARCHFILTER" rather than from a flag.
                    If piccheckedfolders.Count = 0 And piccheckedtags.Count = 0 And filterpics = "SEARCHFILTER" Then
                        clearSearchFilters(True, False, False, False, False, False)
                    End If
            End Select

        End With
        performMediaSearch(False)

    End Sub


    ''' <summary>
    ''' Cuts a node label at its first "&lt;span" and trims it, so "Name &lt;span&gt;3&lt;/span&gt;"
    ''' becomes "Name". A label with no span is only trimmed.
    ''' </summary>
    Private Sub stripHTMLFromTagNode(ByRef _node As String)

        'Clean up taghtml if included
        If _node.Contains("<span") = True Then
            _node = _node.Substring(0, _node.IndexOf("<span"))
        End If
        _node = _node.Trim

    End Sub

    ''' <summary>
    ''' Updates the checked tags for the active media type when a tag node is checked or unchecked,
    ''' then either searches or applies the tag, depending on the search-mode radio button.
    ''' </summary>
    Public Sub doTagCheckEvent(ByVal activeNode As String, ByVal isselected As Boolean, ByVal eventtype As String, ByVal parentNode As String, ByVal nodeKey As String)

        'Parent node should be the tag category name
        Dim bAppendNodeToRecentTags As Boolean = True

        stripHTMLFromTagNode(parentNode)
        stripHTMLFromTagNode(activeNode)

        ' Tags picked from the recent-tags group are applied without being appended to recent tags
        ' again. The group name is compared with its angle brackets removed, as the node text is.
        If parentNode.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Then
            bAppendNodeToRecentTags = False
        End If

        Select Case mediaType
            Case ezfpMediaType.video
                Select Case isselected
                    Case True
                        ' The checked-tag collection is keyed by the tag name, so Contains checks
                        ' the key and a tag cannot be added twice.
                        If vidcheckedtags.Contains(activeNode) = False Then
                            vidcheckedtags.Add(activeNode, activeNode)
                        End If
                        ' nodeKey entries are kept only in tag-search mode. Each nodeKey maps to
                        ' its tag name, so two nodes with the same name stay separate.
                        If rbVidTagsSearch.Checked = True AndAlso vidcheckedtagkeys.ContainsKey(nodeKey) = False Then
                            vidcheckedtagkeys.Add(nodeKey, activeNode)
                        End If
                    Case Else
                        If vidcheckedtags.Contains(activeNode) = True Then
                            vidcheckedtags.Remove(activeNode)
                        End If
                        If rbVidTagsSearch.Checked = True AndAlso vidcheckedtagkeys.ContainsKey(nodeKey) = True Then
                            vidcheckedtagkeys.Remove(nodeKey)
                        End If
                End Select
            Case ezfpMediaType.images
                Select Case isselected
                    Case True
                        If piccheckedtags.Contains(activeNode) = False Then
                            piccheckedtags.Add(activeNode, activeNode)
                        End If
                        If rbPicTagsSearch.Checked = True AndAlso piccheckedtagkeys.ContainsKey(nodeKey) = False Then
                            piccheckedtagkeys.Add(nodeKey, activeNode)
                        End If
                    Case Else
                        If piccheckedtags.Contains(activeNode) = True Then
                            piccheckedtags.Remove(activeNode)
                        End If
                        If rbPicTagsSearch.Checked = True AndAlso piccheckedtagkeys.ContainsKey(nodeKey) = True Then
                            piccheckedtagkeys.Remove(nodeKey)
                        End If
                End Select
        End Select

        ' The apply type depends on the current page: folder view applies as tag, tag view applies
        ' as selected, and any other page keeps -1.
        Dim taptype As Integer = -1

        Select Case mediaType
            Case ezfpMediaType.video
                Select Case iVideoPage
                    Case ezfpPageNumber.folder
                        taptype = ezfpTagApplyType.tag
                    Case ezfpPageNumber.tag
                        taptype = ezfpTagApplyType.selected
                End Select
            Case ezfpMediaType.images
                Select Case iImagePage
                    'If in folders on tags page, viewing pictures, returning to tag in EZFPPicTagsTBPage, then tag restore should apply 
                    Case ezfpPageNumber.folder
                        taptype = ezfpTagApplyType.tag
                    Case ezfpPageNumber.tag
                        taptype = ezfpTagApplyType.selected
                End Select
        End Select

        ' Only "select" events act on the tag state built above. A "click" event changes the
        ' collections but triggers nothing else.
        Select Case eventtype
            Case "select"

                Select Case mediaType
                    Case ezfpMediaType.video
                        ' In tag-search mode, checking a tag refreshes the selected-count display,
                        ' clears extra filters if the setting says so, and re-runs the search.
                        If rbVidTagsSearch.Checked = True Then
                            doUpdateFolderTagSelectedDisplay(vidcheckedtags.Count, 2)
                            doClearAllAdditionalSearchFilters(frmSettings.chkFolderTagSearchClearsOptions.Checked, True)
                            performMediaSearch(False)
                        ElseIf vidcheckedtags.Count > 0 Then
                            Select Case iVideoPage
                                Case ezfpPageNumber.folder, ezfpPageNumber.tag, ezfpPageNumber.selected
                                    Dim tags As New Dictionary(Of String, String)

                                    ' Only the first checked tag is applied. It is keyed in lower
                                    ' case with the invariant culture, and its value keeps the
                                    ' original casing.
                                    tags.Add(vidcheckedtags.Item(1).ToString.ToLower(System.Globalization.CultureInfo.InvariantCulture), CStr(vidcheckedtags.Item(1)))

                                    doUpdateMediaContentWithTags(tags, False, bAppendNodeToRecentTags, taptype, False, ezfpFileOperations.none, False)
                            End Select
                            ' Tag mode is reset whenever at least one tag is checked, even when
                            ' the current page is not one of the three that apply it.
                            doResetTagMode(False)
                        End If
                    Case ezfpMediaType.images
                        If rbPicTagsSearch.Checked = True Then
                            doUpdateFolderTagSelectedDisplay(piccheckedtags.Count, 2)
                            doClearAllAdditionalSearchFilters(frmSettings.chkFolderTagSearchClearsOptions.Checked, True)
                            performMediaSearch(False)
                        ElseIf piccheckedtags.Count > 0 Then
                            Select Case iImagePage
                                Case ezfpPageNumber.folder, ezfpPageNumber.tag, ezfpPageNumber.selected
                                    Dim tags As New Dictionary(Of String, String)

                                    tags.Add(piccheckedtags.Item(1).ToString.ToLower(System.Globalization.CultureInfo.InvariantCulture), CStr(piccheckedtags.Item(1)))

                                    doUpdateMediaContentWithTags(tags, False, bAppendNodeToRecentTags, taptype, False, ezfpFileOperations.none, False)
                            End Select
                            doResetTagMode(False)
                        End If
                End Select

            ' This case is empty, so a click event leaves only the collection updates above.
            Case "click"

        End Select

    End Sub

#End Region

End Class
