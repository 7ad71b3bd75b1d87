' Handles the callbacks that the video grid page in WebBrowser1 makes into the form, and pushes
' changes back to that page with execJSScript. Row selection builds up in g_videoSelectedParams,
' one videogrid_doGridItemSelectionEvent call per row, and a final
' videogrid_doGridItemSelectionEventComplete call then removes the rows that are gone and
' highlights the new ones. Column order, width and visibility live in g_videoGridColumnParams and
' are saved to config through videogrid_doSaveGridColumnData after each reorder or toggle. A sort
' request goes to a folder's own sort row when one valid video folder is shown, otherwise to the
' global sort settings, and the video list is then reloaded.
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ' **************************** WebBrowser1 notifications to the project ************************************************


    Public Sub videogrid_doGridItemSelectionEventComplete(rowsselected As String)

        ' While a select-all is running, rows are added already flagged as highlighted, so this
        ' reconciliation pass is skipped.
        If Not bListSelectionAllEvent Then

            ' rowsselected holds the row indexes the page now shows as selected, separated by
            ' commas, for example "3,7,12".
            Dim itemSelected() As String = Split(rowsselected, ",", , CompareMethod.Binary)
            Dim params As New videoSelectedParams
            'remove selected rows not passed back from webbrowser
            For i As Integer = g_videoSelectedParams.Count - 1 To 0 Step -1

                ' The loop walks from the last entry down to the first, so removing an entry never
                ' moves an entry that has not been visited yet.
                params = g_videoSelectedParams(g_videoSelectedParams.Keys(i))
                If Not itemSelected.Contains(g_videoSelectedParams.Keys(i)) Then
                    g_videoSelectedParams.Remove(g_videoSelectedParams.Keys(i))

                    'if visible, remove highlight
                    If isVideoVisibleOnPage(params.ID) Then
                        doUnHighlightMediaOnPage(params.ID)
                    End If
                End If
            Next

            'highlight selected rows not highlighted already 
            For Each item In itemSelected

                ' An empty item comes from an empty rowsselected string or from stray commas, and
                ' it is skipped.
                If item <> "" Then
                    ' Each listed index must already have an entry, added by
                    ' videogrid_doGridItemSelectionEvent when the page reported that row.
                    params = g_videoSelectedParams(item)
                    If Not params.highlighted Then
                        params.highlighted = True
                        ' The changed copy is stored back so that the entry keeps the highlighted
                        ' flag, and a later pass does not highlight the row again.
                        g_videoSelectedParams(item) = params
                        If isVideoVisibleOnPage(params.ID) Then
                            doHighlightMediaOnPage(params.ID, False, True)
                        End If
                    End If
                End If
            Next

            'update counter  
            doUpdateSelectedMediaDisplay(mediaTypes.movie, False)
            ' The current movie, the info window and the scene strip follow the selection only
            ' when exactly one row is selected.
            If g_videoSelectedParams.Count = 1 Then
                params = g_videoSelectedParams.Values(0)

                If Not bRefreshingMovies Then
                    currentMovie = params.fullpath & params.filename
                    ' The row number is one-based, so grid index 4 becomes row 5.
                    currentMovieRowNum = params.idx + 1
                End If

                'update info
                If Not bRefreshingInfo AndAlso Not bBypassListSelectionEvent Then
                    If frmMediaInfo.Visible Then
                        ' The info window is only reloaded when it is showing a different item,
                        ' which avoids a reload each time the same row is clicked again.
                        If params.ID <> frmMediaInfo.currentContentID Then
                            doShowMovieInfo(params.ID, -1, False)
                        End If
                    ElseIf frmMaxPic.Visible Then
                    End If
                End If

                'generate scenes
                If Not splitVideoWeb.IsSplitterFixed AndAlso Not frmEmbeddedWMP.Visible Then
                    ' Scenes are only generated while the split panel can still be resized and the
                    ' embedded player is hidden.
                    doVideoScenes_Generate(params.ID, True, False, False, False)
                End If

            End If
        End If

    End Sub

    Private Function isVideoVisibleOnPage(ID As Integer) As Boolean
        Dim bVisible As Boolean = False
        ' When videoPageView is 3, the grid map of g_VisibleMediaItems is checked; for any other
        ' view the thumbnail map is checked.
        If videoPageView = 3 Then
            If g_VisibleMediaItems.videoGrid.ContainsKey(ID) Then
                bVisible = True
            End If
        ElseIf g_VisibleMediaItems.videoThumb.ContainsKey(ID) Then
            bVisible = True
        End If
        Return bVisible
    End Function

    Public Sub videogrid_doGridItemSelectionEvent(idx As Integer)
        Try

            ' A row that is already in the selection is left as it is, so its highlighted flag is
            ' not reset.
            If Not g_videoSelectedParams.ContainsKey(idx) And g_videoGridRows.Count > 0 Then

                Dim params As New videoSelectedParams
                With params
                    Dim vp As videoProps = g_videoGridRows(idx)
                    ' During a select-all the new entry starts as highlighted, which matches the
                    ' check in videogrid_doGridItemSelectionEventComplete.
                    .highlighted = bListSelectionAllEvent
                    .ID = vp.ID
                    .fullpath = vp.fullpath
                    .filename = vp.fileName
                    ' A missing checksum is stored as an empty string, so later string use does
                    ' not meet Nothing.
                    .checksum = IIf(IsNothing(vp.checksum), "", vp.checksum)
                    .idx = idx
                End With
                ' Any exception in this block, such as an idx with no row in g_videoGridRows, is
                ' caught and ignored, and no entry is added.
                g_videoSelectedParams.Add(idx, params)

            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub videogrid_doGridColumnReorder(columnName As String, idx As Integer)
        ' The page calls this once for each column, in its new order, with idx as the position.
        ' This buffer persists between those calls.
        Static tmp_columns As New Dictionary(Of String, ezfpGridColumnParams)

        ' Position 0 starts a new reorder and drops what is left from an earlier one.
        If idx = 0 Then tmp_columns.Clear()

        columnName = columnName.ToLower(Globalization.CultureInfo.InvariantCulture)
        Dim col As ezfpGridColumnParams = g_videoGridColumnParams(columnName)
        ' Columns are buffered by columnId in the order the calls arrive, and a column reported
        ' twice is only kept once.
        If Not tmp_columns.ContainsKey(col.columnId) Then tmp_columns.Add(col.columnId, col)

        ' The stored columns are replaced only when the last position arrives. For 8 columns that
        ' is idx 7, so a sequence that stops early changes nothing.
        If idx = g_videoGridColumnParams.Count - 1 Then
            g_videoGridColumnParams.Clear()
            For Each column In tmp_columns

                col = tmp_columns(column.Key)
                g_videoGridColumnParams.Add(column.Key, col)

            Next
            videogrid_doSaveGridColumnData()
        End If

    End Sub

    Public Sub videogrid_doGridColumnResize(columnid As String, columnWidth As Integer)

        'do not store non-scaling columns 
        Select Case columnid
            ' These fixed columns never have their width stored.
            Case "thumb", "id", "checksum", "bookmarks", "irating"

            Case Else
                Dim params As ezfpGridColumnParams = g_videoGridColumnParams(columnid)
                ' A width reported for a hidden column is ignored, so the width it had when last
                ' visible is kept.
                If params.columnVisibility = "visible" Then
                    params.columnWidth = columnWidth
                    g_videoGridColumnParams(columnid) = params
                End If
        End Select

    End Sub

    Public Sub videogrid_doSaveGridColumnData()
        'save column order & width
        Dim colitems As String = ""
        For Each item In g_videoGridColumnParams
            Dim params As ezfpGridColumnParams = item.Value
            If colitems.Trim.Length > 0 Then colitems = colitems & ","
            ' Each column is written as name:id:width:visibility, and columns are separated by
            ' commas, for example "Title:title:250:visible,Size:size:80:hidden".
            colitems = colitems & params.columnName & ":" & params.columnId & ":" & params.columnWidth & ":" & params.columnVisibility
        Next
        ' The joined string is cut into pieces by splitStringIntoList with a size of 200, and each
        ' piece is saved under its own numbered key, starting at ezfpvideogridcolumns1.
        Dim somecolumns As List(Of String) = splitStringIntoList(colitems, 200)
        Dim s As Integer = 0
        For Each I In somecolumns
            s = s + 1
            setConfigValueByParam("ezfpvideogridcolumns" & s, I.ToString, Nothing, False, False)
        Next
    End Sub

    Public Sub videogrid_doAutoFitColumns()
        'make in-line call to setColumnWidthsToFit js function 
        execJSScript(WebBrowser1, "doAutoFitColumns();")
    End Sub

    Public Sub videogrid_doGridToggleColumn(columnid As String, toggle As Integer)

        ' The page may send the id with a HIDE: or SHOW: prefix, and this is removed before the
        ' lookup.
        columnid = columnid.Replace("HIDE:", "").Replace("SHOW:", "")
        Dim bActiveColumn As Boolean = False

        'if hiding, ensure at least 1 column remains visible 
        If toggle = 0 Then
            Dim i As Integer = 0
            For Each column In g_videoGridColumnParams
                Dim params As ezfpGridColumnParams = column.Value
                Select Case params.columnId
                    ' The count leaves out the fixed columns and the column being hidden. If no
                    ' other column is visible, hiding is refused.
                    Case "thumb", "id", "checksum", "bookmarks", "irating", columnid

                    Case Else
                        If params.columnVisibility = "visible" Then
                            i = i + 1
                        End If
                End Select
            Next
            If i = 0 Then
                frmEZFPMessageBox.showEZFPMsgBox("Unable to hide this column, 1 column must remain visible.",
                             SEE_MASK_NOCLOSEPROCESS, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "",
                             False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            End If
        End If

        If columnid = "SHOWALL" Then

            For i As Integer = 0 To g_videoGridColumnParams.Count - 1
                Dim params As ezfpGridColumnParams = g_videoGridColumnParams.Values(i)
                Select Case params.columnId
                    Case "thumb", "id", "checksum", "bookmarks", "irating"

                    Case Else
                        ' bActiveColumn is set only when a hidden thumbnail column becomes visible
                        ' again, and that case rebuilds the whole page instead of toggling columns
                        ' in script.
                        If params.columnId = "thumbnail" AndAlso params.columnVisibility = "hidden" Then bActiveColumn = True
                        params.columnVisibility = "visible"
                        g_videoGridColumnParams(params.columnId) = params
                End Select

            Next
            If Not bActiveColumn Then
                execJSScript(WebBrowser1, "doToggleColumnVisibility(""ALL"", 1);", True)
                ' The field chooser on the page has two forms, picked by IEVersion: a list whose
                ' items are marked selected, or a set of checkboxes.
                If IEVersion > oldIEVersion Then
                    execJSScript(WebBrowser1, "$('.video-grid-fields .lbjs-item').each(function () { $(this).attr('selected','selected'); });", True)
                Else
                    execJSScript(WebBrowser1, "$('#video-grid-fields :checkbox').each(function () { $(this).prop('checked', true); });", True)
                End If
            End If

        Else
            ' Any toggle value other than 0 or 1 leaves the visibility as it was, but the result
            ' is still saved and sent to the page.
            Dim params As ezfpGridColumnParams = g_videoGridColumnParams(columnid)
            Select Case toggle
                Case 0
                    params.columnVisibility = "hidden"
                Case 1
                    params.columnVisibility = "visible"

                    If columnid.Equals("fps") Then doShowFPSWarning()
            End Select
            g_videoGridColumnParams(columnid) = params

            ' A change to the thumbnail column always rebuilds the page, so no script toggle is
            ' sent for it.
            If columnid = "thumbnail" Then bActiveColumn = True
            If Not bActiveColumn Then
                execJSScript(WebBrowser1, "doToggleColumnVisibility(""" & columnid & """, " & toggle & ");", True)
                If IEVersion > oldIEVersion Then
                    ' The chooser entry is found by comparing its text with the column's display
                    ' name, not with its id.
                    execJSScript(WebBrowser1, "$('.video-grid-fields .lbjs-item').each(function () { var value = $(this).html(); if (value == '" & params.columnName & "'){" & If(toggle = 0, "$(this).removeAttr('selected');", "$(this).attr('selected','selected');") & "} });", True)
                Else
                    execJSScript(WebBrowser1, "$('#video-grid-fields :checkbox').each(function () { var value = $(this).val(); if (value == '" & params.columnName & "'){" & If(toggle = 0, "$(this).prop('checked', false);", "$(this).prop('checked', true);") & "} });", True)
                End If
            End If
        End If

        videogrid_doSaveGridColumnData()
        If bActiveColumn Then doGenerateVideoPage("", 0, "", False, False, "", 0, False)
        ' The current selection is sent back to the page after columns are shown or the page is
        ' rebuilt.
        If columnid = "SHOWALL" Or toggle = 1 Or bActiveColumn Then

            videogrid_doHighlightSelectedRowsinGrid()
        End If

    End Sub

    Public Sub videogrid_doHighlightSelectedRowsinGrid()
        If g_videoSelectedParams.Count <> 0 Then
            Dim s As String = ""
            For i As Integer = 0 To g_videoSelectedParams.Count - 1
                If s.Length > 0 Then s = s & ","
                s = s & g_videoSelectedParams.Keys(i)
            Next
            ' The keys are joined with commas, for example "2,5,9". When nothing is selected, no
            ' call is made.
            videogrid_doSelectRowByIndex(s, False, True)
            s = ""
        End If
    End Sub
    Public Sub videogrid_doGridSort(ByVal columnName As String, sortdirection As String)

        Dim sortParams As mediaSort
        ' The sort starts from the current folder's stored sort when one valid folder is shown,
        ' otherwise from the global key and direction.
        If isValidSingleVideoFolder() Then
            sortParams = getMediaFolderSortParams(EZFPCurrentMediaInfo_Videos.Values(0).path, mediaTypes.movie)
        Else
            sortParams.key = mSortKey
            sortParams.asc = (mSortDir.Equals("ASC"))
        End If


        Select Case columnName.ToLower(Globalization.CultureInfo.InvariantCulture)
            ' These columns cannot be sorted, and a click on one of them does nothing.
            Case "itemnum", "thumb", "id", "checksum", "bookmarks",
                  "thumbnail", "tags", "fps", "playlists", "category"

            Case Else
                Select Case columnName.ToLower(Globalization.CultureInfo.InvariantCulture)
                    ' The names "asc" and "desc" change only the direction and keep the current
                    ' key.
                    Case "desc"
                        sortParams.asc = False

                    Case "asc"
                        sortParams.asc = True

                    Case Else
                        ' An explicit direction sets both the key and the direction.
                        If sortdirection <> "" Then
                            sortParams.key = columnName
                            sortParams.asc = sortdirection.Equals("ASC")
                        Else
                            ' With no direction given, clicking the current key flips the order,
                            ' so "title" ascending becomes descending. A different key keeps the
                            ' current direction.
                            If columnName = sortParams.key Then sortParams.asc = Not (sortParams.asc)
                            sortParams.key = columnName
                        End If

                End Select

                sortMovieList(sortParams.key, If(sortParams.asc, "ASC", "DESC"))


        End Select


    End Sub

    Private Sub doAddFolderSortPath(ByVal path As String, ByVal mediatype As mediaTypes, sortkey As String, sortasc As Integer)
        ' The path is cut to 255 characters, and the same cut path is used for both the delete and
        ' the insert.
        path = safeSubstring(path, 0, 255)
        ' The old row is deleted before the new one is inserted, which leaves one sort row per
        ' path and media type. sortasc is 1 for ascending and 0 for descending.
        ExecSQL("DELETE foldersort WHERE fullpath = {0} AND mediatype = {1}", path, mediatype)
        ExecSQL("INSERT INTO foldersort (fullpath, mediatype, sortkey, sortasc) " _
                & "values ({0},{1},{2},{3})", path, mediatype, sortkey, sortasc)

    End Sub


    Private Sub sortMovieList(ByVal sortKey As String, sortDir As String)

        ' Sorting is refused while duplicates are shown, and no setting is changed.
        If bFindVidDuplicates Then
            frmEZFPMessageBox.showEZFPMsgBox("Sorting is disabled when viewing duplicates",
                             SEE_MASK_NOCLOSEPROCESS, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "",
                             False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        displayStatus("Sorting...", False, -1, False)

        ' In a single valid folder the sort is saved for that folder only; otherwise the global
        ' sort key and direction are written to config.
        If isValidSingleVideoFolder() Then

            videoFolderSortKey = sortKey
            videoFolderSortDir = sortDir
            doAddFolderSortPath(EZFPCurrentMediaInfo_Videos.Values(0).path, mediaTypes.movie, videoFolderSortKey, If(videoFolderSortDir.Equals("ASC"), 1, 0))

        Else

            mSortKey = sortKey
            mSortDir = sortDir
            setConfigValueByParam("sortdir", mSortDir, Nothing, False, False)
            setConfigValueByParam("sortkey", mSortKey, Nothing, False, False)

        End If


        ' The flag is set before the reload, so the last selected movie is highlighted again in
        ' the re-sorted list.
        HighlightLastSelectedMovie = True
        doReloadVideoObject(True, False)
        displayStatus("", False, -1, False)
    End Sub

    Public Sub videogrid_doToggleRowSelection(idx As Integer, selected As Boolean, Optional ByVal toggleit As Boolean = False, Optional ByVal scrollintoview As Boolean = True)

        ' With toggleit, the selected argument is ignored, and the row's membership in
        ' g_videoSelectedParams decides the new state: a selected row is cleared and an unselected
        ' row is selected.
        If toggleit Then
            If g_videoSelectedParams.ContainsKey(idx) Then
                selected = False
            Else
                selected = True
            End If
        End If

        ' Both flags are sent to the page script as 1 or 0.
        execJSScript(WebBrowser1, "doToggleRowSelection(" & idx & "," & IIf(selected, "1", "0") & "," & IIf(scrollintoview, "1", "0") & ");", True)

    End Sub

    Public Sub videogrid_doDeleteRowById(id As String, idx As Integer)
        ' The row is removed by its grid index, and the id is removed from g_VisibleMediaItems by
        ' two calls that differ only in their second argument.
        If g_videoGridRows.ContainsKey(idx) Then g_videoGridRows.Remove(idx)
        g_VisibleMediaItems.removeMediaItem(0, 0, id)
        g_VisibleMediaItems.removeMediaItem(0, 1, id)
    End Sub

End Class
