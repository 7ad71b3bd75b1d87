' Manages which videos, pictures and clips are selected in the main form, and moves between clips.
' Clip selection is kept as a selected flag on each g_ezfpVideoObject entry and is changed through
' doToggleVideoClipSelected, which also repaints the highlight and refreshes the selection
' display. Video and picture grid rows are selected or inverted by running script in the embedded
' browsers. bListSelectionAllEvent is raised around bulk selection, and
' highlightMovieInListAndPage returns at once while it is set. selectedVideoClipKey is the
' shift-range anchor, and with playingVideoClipKey it is the starting point for next/previous clip
' navigation; doNavigateMediaContent carries search criteria from the video side to the picture
' side or back.
Imports System.Data.Common
Imports System.Security.Permissions
Imports System.Windows.Forms.WebBrowser
Imports System.Web
Imports mshtml
Imports System.Collections.Generic
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports Newtonsoft.Json
Imports System.Windows.Input

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' True only while resizeControls runs from the SplitContainer2 splitter handler, so code
    ''' reading it during that call can tell which splitter moved.
    ''' </summary>
    Private SplitContainer2SplitterMoved As Boolean

    ''' <summary>
    ''' Copies the animated GIF unchanged instead of resizing it, and puts its real size in the
    ''' name. For outpic "cat" at 640x480 the name becomes ensureFileNameLength(folder &amp; "cat")
    ''' &amp; "_ezc.gif", then "..._ezc_ezhq_640x480.gif". Replace acts on every ".gif" in the full
    ''' path. Any failure is swallowed, including File.Copy throwing because the target already
    ''' exists.
    ''' </summary>
    Private Sub createImageCategoryFolderAnimatedGifThumbnail(ByVal inpic As String, ByVal outpic As String)
        Dim h As Integer = 0
        Dim w As Integer = 0
        Try
            getPictureDimensions(inpic, w, h, Nothing)
            outpic = ensureFileNameLength(ezfpImageThumbFolder & outpic) & "_ezc.gif"
            outpic = Replace(outpic, ".gif", "_ezhq_" & w & "x" & h & ".gif")
            System.IO.File.Copy(inpic, outpic)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub showMemoryUsage()
        Dim oProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        ' WorkingSet64 is the process working set in bytes, shown without formatting.
        ts_Memory.Text = oProcess.WorkingSet64
        oProcess.Dispose()
    End Sub
    ''' <summary>
    ''' In clip or playlist view each entry is flipped through doToggleVideoClipSelected, so its
    ''' highlight follows its flag. Otherwise the grid in WebBrowser1 inverts its own rows, and only
    ''' when there are grid rows.
    ''' </summary>
    Public Sub doInvertMovieSelection()
        If bShowingVideoClips Or bShowingPlaylist Then
            For i = 0 To g_ezfpVideoObject.Count - 1
                doToggleVideoClipSelected(g_ezfpVideoObject.Keys(i), Not g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(i)).selected)
            Next
        Else
            If g_videoGridRows.Count > 0 Then
                execJSScript(WebBrowser1, "doInvertSelectedGridRows();", True)
            End If
        End If
    End Sub
    Public Sub doSelectAllMovies()
        If bShowingVideoClips Or bShowingPlaylist Then
            For i = 0 To g_ezfpVideoObject.Count - 1
                ' Each key is stored as it is selected, so after the loop the last key is the
                ' anchor for a later shift-click in setcurrentClip.
                selectedVideoClipKey = g_ezfpVideoObject.Keys(i)
                doToggleVideoClipSelected(selectedVideoClipKey, True)
            Next
        Else
            ' The flag is cleared after the Try even when selection fails, so per-row handling is
            ' not left disabled. The selection display is then refreshed once for the whole batch.
            bListSelectionAllEvent = True
            Try
                videogrid_doSelectAllGridRows()
                highlightAllMedia()
            Catch ex As Exception

            End Try
            bListSelectionAllEvent = False
            doUpdateSelectedMediaDisplay(mediaTypes.movie, False)
        End If

    End Sub

    Public Sub doInvertImageSelection()
        If tblPictures.Count > 0 Then
            ' Page view 1 is switched to "pageview2" before the grid script runs in WebBrowser2.
            If imagePageView = 1 Then
                doPictureViewOptions("pageview2")
            End If
            execJSScript(WebBrowser2, "doInvertSelectedGridRows();", True)
        End If
    End Sub

    Public Sub doSelectAllPictures()
        ' Same sequence as doSelectAllMovies for the picture grid: leave page view 1, select under
        ' bListSelectionAllEvent, clear the flag, then refresh the display once.
        If imagePageView = 1 Then
            doPictureViewOptions("pageview2")
        End If
        bListSelectionAllEvent = True
        Try
            picturegrid_doSelectAllGridRows()
            highlightAllMedia()
        Catch ex As Exception

        End Try
        bListSelectionAllEvent = False
        doUpdateSelectedMediaDisplay(mediaTypes.picture, False)
    End Sub

    Private Sub InvertSelectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvertSelectionToolStripMenuItem.Click
        doInvertMovieSelection()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        doSelectAllMovies()
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        resizeControls()
    End Sub

    Private Sub MovieTagInfoToolStripMenuItem_Click(sender As Object, e As EventArgs)
        displaySettings(4, Me)
    End Sub

    Private Sub ShowMovieInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowMovieInfoToolStripMenuItem.Click, MovieInfoToolStripMenuItem.Click
        showMovieInfoDialog(currentMovie, False, False, False, False, -1, -1, -1, -1, "", -1, False)
    End Sub

    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As SplitterEventArgs)
        ' The flag brackets resizeControls only, so it is False again as soon as the resize
        ' returns.
        SplitContainer2SplitterMoved = True
        resizeControls()
        SplitContainer2SplitterMoved = False
    End Sub

    Private Sub cbMainClearSearch_Click(sender As Object, e As EventArgs)
        clearSearchFilters(False, False, False, False, False, False)
    End Sub

    Private Sub cbFlushMemory_Click(sender As Object, e As EventArgs)
        DoEvents(True)
    End Sub
    Private Sub OpenContainingFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenContainingFolderToolStripMenuItem.Click
        openMovieInFolder()
    End Sub
    ''' <summary>
    ''' Selects one movie in the video grid, found by full name or by ID. movieID is ByRef: when
    ''' only movieName is given, it receives the ID of the first selected row after selection.
    ''' Nothing is reselected when the first selected row already matches. Without Ctrl or Shift the
    ''' grid selection is cleared first, so the movie becomes the only selection.
    ''' </summary>
    Public Sub highlightMovieInListAndPage(ByRef movieID As String, Optional ByVal bypassSelection As Boolean =
                                           False, Optional ByVal movieName As String = "", Optional ByVal ctrlkey As Boolean = False, Optional ByVal shiftkey As Boolean = False)
        Dim selectMovie As Boolean
        Try
            ' Length throws on a Nothing argument; the Catch treats that like empty input and
            ' returns.
            If bListSelectionAllEvent Or (movieID.Length = 0 And movieName.Length = 0) Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        selectMovie = True
        If videogrid_getSelectedGridRowsCount() > 0 Then
            If movieName <> "" Then
                ' movieName is compared to fullpath & filename joined directly, so callers must
                ' pass the path built the same way.
                If g_videoSelectedParams.Values((0)).fullpath & g_videoSelectedParams.Values((0)).filename = movieName Then
                    selectMovie = False
                End If
            Else
                If g_videoSelectedParams.Values((0)).ID = movieID Then
                    selectMovie = False
                End If
            End If
        End If
        If selectMovie = True Then
            If ctrlkey = False And shiftkey = False Then videogrid_doClearSelectedRows()
            If movieName <> "" Then
                selectMovieInList(movieName)
            Else
                selectMovieInList(getMovieNameById(movieID))
            End If
        End If
        If movieID = "" And movieName <> "" Then
            If videogrid_getSelectedGridRowsCount() > 0 Then movieID = g_videoSelectedParams.Values((0)).ID
        End If

        ' bBypassListSelectionEvent is always left False on leaving, except on the early exits
        ' above.
        bBypassListSelectionEvent = False
    End Sub
    Private Function getNumberOfSelectedClips() As Integer
        Dim sCount As Integer = 0
        For i = 0 To g_ezfpVideoObject.Count - 1
            If g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(i)).selected Then
                sCount += 1
            End If
        Next
        Return sCount
    End Function
    ''' <summary>
    ''' Does nothing when isCtrlOrShiftPressed returns True for the given flag. Otherwise every clip
    ''' flag is cleared, then the selectable-item state is cleared in WebBrowser3 and, when visible,
    ''' in the embedded player's copy.
    ''' </summary>
    Public Sub unSelectAllClips(Optional ByVal onlyIfNotCtrlOrShift As Boolean = False)
        If isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then Exit Sub
        doUnhighlightClipMedia()
        For i = 0 To g_ezfpVideoObject.Count - 1
            doToggleVideoClipSelected(g_ezfpVideoObject.Keys(i), False)
        Next
        doClearSelectableItems(WebBrowser3)
        If frmEmbeddedWMP.Visible Then
            doClearSelectableItems(frmEmbeddedWMP.WebBrowser3)
        End If
        doUpdateSelectedMediaDisplay(mediaTypes.clips, bShowingVideoClips)
    End Sub

    ''' <summary>
    ''' cmd 1 is ignored while more than one clip is selected, so a click does not collapse a
    ''' multi-selection. cmd 2 ignores the modifier keys and cmd 9 forces Ctrl. A plain click
    ''' selects only id and builds its scenes unless dragging or the splitter is fixed. Ctrl flips
    ''' id, and Shift flips a range.
    ''' </summary>
    Public Sub setcurrentClip(ByVal id As Integer, ByVal cmd As Integer, Optional isDragging As Boolean = False)
        Try
            If cmd = 1 Then
                If getNumberOfSelectedClips() > 1 Then
                    Exit Sub
                End If
            End If

            Dim bCtrlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
            Dim bShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)
            Select Case cmd
                Case 2
                    bCtrlKey = False
                    bShiftKey = False
                Case 9
                    bCtrlKey = True
            End Select
            If bShiftKey = False Then
                If bCtrlKey = False Then
                    unSelectAllClips(False) 'simple click one clip
                    doToggleVideoClipSelected(id, True)
                    If Not isDragging And splitVideoWeb.IsSplitterFixed = False Then
                        doVideoScenes_Generate(g_ezfpVideoObject(id).videoid, True, False, False, True)
                    End If
                Else
                    doToggleVideoClipSelected(id, Not g_ezfpVideoObject(id).selected)
                End If
            Else
                ' The range walks keys in dictionary order from the first match of id or the
                ' anchor, flipping each key except the anchor, until the other end. Keys
                ' [3,5,7,9], anchor 5, click 9: 7 and 9 flip. Anchor 7, click 3: 3 and 5 flip and
                ' the loop stops at 7. Items already selected inside the range become unselected.
                Dim bSelect As Boolean = False
                If bShiftKey Then
                    ' -1 means no anchor, so Shift with no earlier click changes nothing.
                    If selectedVideoClipKey <> -1 Then
                        For i = 0 To g_ezfpVideoObject.Count - 1
                            If g_ezfpVideoObject.Keys(i) = id Or g_ezfpVideoObject.Keys(i) = selectedVideoClipKey Then
                                If bSelect Then
                                    If g_ezfpVideoObject.Keys(i) = selectedVideoClipKey Then
                                        Exit For
                                    End If
                                    doToggleVideoClipSelected(g_ezfpVideoObject.Keys(i), Not g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(i)).selected)
                                    Exit For
                                End If
                                bSelect = True
                            End If
                            If bSelect Then
                                If g_ezfpVideoObject.Keys(i) <> selectedVideoClipKey Then
                                    doToggleVideoClipSelected(g_ezfpVideoObject.Keys(i), Not g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(i)).selected)
                                End If
                            End If
                        Next
                    End If
                End If
            End If
            ' id becomes the anchor for the next shift-click on every path that does not exit
            ' early or throw.
            selectedVideoClipKey = id
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Acts only when the flag changes, which avoids redundant highlight calls and display
    ''' refreshes. v is stored back under id so the dictionary holds the new flag whether or not
    ''' ezfpVideoObject is a value type. The highlight target is the entry's own id for clips and
    ''' its videoid otherwise.
    ''' </summary>
    Private Sub doToggleVideoClipSelected(ByVal id As Integer, ByVal selected As Boolean)
        Dim v As ezfpVideoObject
        v = g_ezfpVideoObject.Item(id)
        If v.selected <> selected Then 'only if different
            v.selected = selected
            g_ezfpVideoObject.Item(id) = v
            If selected = True Then
                doHighlightVideoClipById(id, If(v.isclip, id, v.videoid))
            Else
                doUnHighlightVideoClipById(id, If(v.isclip, id, v.videoid))
            End If
            doUpdateSelectedMediaDisplay(mediaTypes.clips, bShowingVideoClips)
        End If
    End Sub
    ''' <summary>
    ''' Returns a position in g_ezfpVideoObject.Keys, not a key. In order mode it finds the playing
    ''' key (or the selected key when nothing plays or navSelectOnly is set) and steps one forward
    ''' or back with wrap-around: with 4 entries, next from position 3 gives 0 and previous from 0
    ''' gives 3. If the key is not found, the result stays 1.
    ''' </summary>
    Public Function getNextPrevClipIdx(ByVal random As Boolean, Optional ByVal previous As Boolean = False,
                                       Optional ByVal navSelectOnly As Boolean = False, Optional UIonly As Boolean = False) As Integer
        Dim i As Integer
        Dim nextidx As Integer = 1
        Dim count As Integer = 0
        Dim tempplaying As Integer = -1
        Dim tempslected As Integer = -1
        tempplaying = playingVideoClipKey
        tempslected = selectedVideoClipKey
        Do
            If random Then
                If bShowingPlaylist Then
                    nextidx = ezfpRandomVideo.getRandomVideoIndex(g_PlaylistParams.totalItems)
                    'Now keep getting pages until total items count is on page
                    Try
                        ' Works out the playlist page that holds nextidx, with P items per page.
                        ' With P = 10 and nextidx = 25, the loop ends at page 2 with a remainder
                        ' of 5, giving page 3. With nextidx = 20 it ends at page 2 with no
                        ' remainder. The page is then clamped to totalPages.
                        Dim page As Integer = 0
                        Dim pcount As Integer = 0
                        For i = 1 To g_PlaylistParams.totalItems
                            pcount += 1
                            If pcount = g_PlaylistParams.totalItemsPerPage Then
                                page += 1
                                pcount = 0
                            End If
                            If i = nextidx Then
                                Exit For
                            End If
                        Next
                        If pcount > 0 Then page += 1
                        If page = 0 Then page = 1
                        If page > g_PlaylistParams.totalPages Then page = g_PlaylistParams.totalPages
                        ' Pages after the current one are loaded one by one up to the target, so
                        ' the chosen item exists in the list before it is used.
                        If page > g_PlaylistParams.currentPage Then
                            For i = g_PlaylistParams.currentPage + 1 To page
                                If frmEmbeddedWMP.Visible Then frmEmbeddedWMP.doShowWMPMessage("Loading...", -1, False)
                                doScrollMore(1, i.ToString)
                            Next
                        End If
                    Catch ex As Exception

                    End Try

                Else
                    nextidx = ezfpRandomVideo.getRandomVideoIndex(g_ezfpVideoObject.Count)
                End If

            Else
                For i = 0 To g_ezfpVideoObject.Count - 1
                    If If(navSelectOnly, tempslected, If(tempplaying > -1, tempplaying, tempslected)) = g_ezfpVideoObject.Keys(i) Then
                        If previous Then
                            If i - 1 >= 0 Then
                                nextidx = i - 1
                                Exit For
                            Else
                                nextidx = g_ezfpVideoObject.Count - 1
                                Exit For
                            End If

                        Else
                            If i + 1 <= g_ezfpVideoObject.Count - 1 Then
                                nextidx = i + 1
                                Exit For
                            Else
                                nextidx = 0
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            ' Clamps a random result equal to Count, or a negative one, into a valid position
            ' before Keys(nextidx) is read.
            If nextidx = g_ezfpVideoObject.Count Then nextidx -= 1
            If nextidx < 0 Then nextidx = 0
            If System.IO.File.Exists(g_ezfpVideoObject(g_ezfpVideoObject.Keys(nextidx)).videoname) Then
                Exit Do
            Else
                ' A missing file counts as a miss. After Count misses the loop gives up and
                ' returns the last index tried. Otherwise the next try starts from the missing
                ' entry: it moves the playing key when one is tracked, and the selected key
                ' otherwise.
                count += 1
                If count >= g_ezfpVideoObject.Count Then Exit Do
                If Not navSelectOnly AndAlso tempplaying > -1 Then
                    tempplaying = g_ezfpVideoObject.Keys(nextidx)
                    Continue Do
                Else
                    tempslected = g_ezfpVideoObject.Keys(nextidx)
                End If
            End If
        Loop
        ' With UIonly the search runs but the shared playing and selected keys are left unchanged.
        If Not UIonly Then
            playingVideoClipKey = tempplaying
            selectedVideoClipKey = tempslected
        End If
        Return nextidx
    End Function
    ''' <summary>
    ''' Works only while WebBrowser3 is visible. The element id is the entry key in video view and
    ''' the entry's clipid in clip view. The item is scrolled into view, then either selected (cmd
    ''' 0, so held modifier keys still apply) or played by clicking its itmplay image through
    ''' jQuery.
    ''' </summary>
    Public Sub playnextClip(ByVal random As Boolean, Optional ByVal previous As Boolean = False, Optional ByVal navSelectOnly As Boolean = False)
        Dim idx As Integer = 1
        Try
            If WebBrowser3.Visible Then
                idx = getNextPrevClipIdx(random, previous, navSelectOnly, False)
                doHighlightClipById("ezfp-vc" & If(Not bShowingVideoClips, g_ezfpVideoObject.Keys(idx).ToString, g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(idx)).clipid.ToString)) ' use to select and scroll item into view
                If navSelectOnly Then
                    setcurrentClip(CInt(If(Not bShowingVideoClips, g_ezfpVideoObject.Keys(idx).ToString, g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(idx)).clipid.ToString)), 0, False)
                Else
                    execJSScript(WebBrowser3, "$('#" & "itmplay" & If(Not bShowingVideoClips, g_ezfpVideoObject.Keys(idx).ToString, g_ezfpVideoObject.Item(g_ezfpVideoObject.Keys(idx)).clipid.ToString) & "_img').click();", False)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Scrolls only when the element is not already in view, in WebBrowser3 and, when visible, in
    ''' the embedded player's browser. clipID is placed in the script as is, so it must contain no
    ''' quote characters.
    ''' </summary>
    Public Sub doHighlightClipById(ByVal clipID As String)
        execJSScript(WebBrowser3, "var pElement = document.getElementById(""" & clipID &
                         """); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & clipID & "', 100);}", False)
        If frmEmbeddedWMP.Visible Then
            execJSScript(frmEmbeddedWMP.WebBrowser3, "var pElement = document.getElementById(""" & clipID &
                         """); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & clipID & "', 100);}", False)
        End If
    End Sub
    Public Sub doNavigateBackgroundVideoClips()
        ' The new props are filled before doRaiseVideoClipsPageEvent runs, so anything the event
        ' reads from g_VideoClipvideoProps sees these marker values and not an earlier video's.
        g_VideoClipvideoProps = New videoProps
        g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS"
        g_VideoClipvideoProps.ID = -1
        doRaiseVideoClipsPageEvent()
        frmEmbeddedWMP.cbCreateVideoClip.Enabled = False
    End Sub

    ''' <summary>
    ''' Moves to the other media side using the current side's content: matching keywords and tags
    ''' (cmd 0) or a folder (cmd 1). mtype picks the source side through pageContent. When the
    ''' source has no keywords or tags, the match case searches without copying criteria.
    ''' </summary>
    Public Sub doNavigateMediaContent(ByVal mtype As Integer)
        Dim assign As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Select Case mtype
            Case pageContent.doSearchVideo
                Select Case g_searchMatchingContent.videoCmd
                    Case 0 'match search
                        ' The video keywords and checked tags are copied into assign before any
                        ' filters are cleared, then added to g_pictureSearchKeywords with the
                        ' video criteria buttons copied to the picture ones. A checked tag that
                        ' equals a key already in assign is not added again.
                        If g_movieSearchKeywords.Count > 0 Or vidcheckedtags.Count > 0 Then
                            For Each a In g_movieSearchKeywords
                                assign.Add(a.Key, a.Value)
                            Next
                            For Each a In vidcheckedtags
                                If Not assign.ContainsKey(CStr(a)) Then assign.Add(CStr(a), CStr(a))
                            Next
                            toggleMainPanel(False, False)
                            clearSearchFilters(True, True, False, False, False, False)
                            g_pictureSearchKeywords.Clear()
                            doResetTagMode(True)
                            VideoSearch.rbSearchPicCriteria1.Checked = VideoSearch.rbSearchCriteria1.Checked
                            VideoSearch.rbSearchPicCriteria2.Checked = VideoSearch.rbSearchCriteria2.Checked
                            VideoSearch.rbSearchPicCriteria3.Checked = VideoSearch.rbSearchCriteria3.Checked
                            VideoSearch.rbSearchPicCriteria4.Checked = VideoSearch.rbSearchCriteria4.Checked
                            addToAssignedKeywords(g_pictureSearchKeywords, "EZFPUTIL", 3, False, assign, VideoSearch.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                        End If
                        ' Set even when no keywords were copied, and the search runs either way.
                        g_useMatchingTagCount = True
                        performMediaSearch(True)
                    Case 1 'folder
                        toggleMainPanel(False, False)
                        clearSearchFilters(True, False, False, False, False, False)
                        g_pictureSearchKeywords.Clear()
                        doResetTagMode(True)
                        ' A picture category is created for the folder when none exists.
                        ' First-time parameter 1 is set to "3" only once at least one image
                        ' category folder exists, and the folder list is refreshed.
                        If Not doesImageFolderExist(g_searchMatchingContent.videoFolder, "") Then
                            frmSettings.doCreateNewImageCategoryByFolder(g_searchMatchingContent.videoFolder, False, "", False)
                            If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 0 AndAlso
                            getFirstTimeUserParam(1) <> "3" Then
                                setFirstTimeUserParam(1, "3")
                            End If
                            doImageFoldersUpdated(False, False, False)
                        End If
                        With VideoSearch
                            ' The trailing "*" matches the folder and anything below it, and the
                            ' filter checkboxes leave only filter 2 active for the search.
                            .cmboKeyword1.Text = g_searchMatchingContent.videoFolder & "*"
                            .chkKeyPicFilter1.Checked = False
                            .chkKeyPicFilter4.Checked = False
                            .chkKeyPicFilter2.Checked = True
                        End With
                        performMediaSearch(True)
                End Select
            Case pageContent.doSearchPicture
                Select Case g_searchMatchingContent.imageCmd
                    Case 0 'match search
                        ' Mirrors the video case in the other direction: picture keywords and
                        ' checked tags are copied into assign before filters are cleared, then
                        ' added to g_movieSearchKeywords after the criteria buttons are copied
                        ' back.
                        If g_pictureSearchKeywords.Count > 0 Or piccheckedtags.Count > 0 Then
                            For Each a In g_pictureSearchKeywords
                                assign.Add(a.Key, a.Value)
                            Next
                            For Each a In piccheckedtags
                                If Not assign.ContainsKey(CStr(a)) Then assign.Add(CStr(a), CStr(a))
                            Next
                            toggleMainPanel(True, False)
                            clearSearchFilters(True, True, False, False, False, False)
                            g_movieSearchKeywords.Clear()
                            doResetTagMode(True)
                            VideoSearch.rbSearchCriteria1.Checked = VideoSearch.rbSearchPicCriteria1.Checked
                            VideoSearch.rbSearchCriteria2.Checked = VideoSearch.rbSearchPicCriteria2.Checked
                            VideoSearch.rbSearchCriteria3.Checked = VideoSearch.rbSearchPicCriteria3.Checked
                            VideoSearch.rbSearchCriteria4.Checked = VideoSearch.rbSearchPicCriteria4.Checked
                            ' The flag is True exactly while the assignment to
                            ' optVidOptions1.Checked runs, so any handler it fires can see it and
                            ' skip rebuilding the video page.
                            bypassRebuildVidPage = True
                            optVidOptions1.Checked = True 'fix for mediainfo checkbox update
                            bypassRebuildVidPage = False
                            addToAssignedKeywords(g_movieSearchKeywords, "EZFPUTIL", 3, False, assign, VideoSearch.wbMediaInfo, True, False, False, False, False, True, False, -1, -1, False)
                        End If
                        performMediaSearch(True)
                    Case 1 'folder
                        toggleMainPanel(True, False)
                        clearSearchFilters(True, False, False, False, False, False)
                        g_movieSearchKeywords.Clear()
                        doResetTagMode(True)
                        bypassRebuildVidPage = True
                        optVidOptions1.Checked = True 'fix for mediainfo checkbox update
                        bypassRebuildVidPage = False
                        ' Unlike the other three cases, this path refreshes the video folder
                        ' directly and does not call performMediaSearch.
                        refreshVideoFolder(g_searchMatchingContent.imageFolder)
                        If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 AndAlso
                        getFirstTimeUserParam(0) <> "3" Then
                            setFirstTimeUserParam(0, "3")
                        End If
                End Select
        End Select
    End Sub

End Class
