' Handles requests from the picture grid in the embedded browser WebBrowser2: hiding, showing,
' reordering and resizing columns, sorting, row hover and row selection. Column state lives in the
' shared dictionary g_pictureGridColumnParams, keyed by column id, and toggles and reorders
' persist it through picturegrid_doSaveGridColumnData. Selection handlers keep the selected and
' highlighted flags in tblPictures in step with the rows the page reports. Changes go back to the
' page by running script in the browser.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports AxWMPLib

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Fields"


#End Region

#Region "Methods"

#Region "ezfp Services"

#Region "Image Grid View"

#Region "Image Grid Context"

    ''' <summary>
    ''' columnid may arrive as "HIDE:x" or "SHOW:x"; the prefix is stripped. toggle 0 hides and 1
    ''' shows, and the id "SHOWALL" shows every column outside the five fixed ids (thumb, id,
    ''' checksum, bookmarks, irating).
    ''' </summary>
    Public Sub picturegrid_doGridToggleColumn(columnid As String, toggle As Integer)
        columnid = columnid.Replace("HIDE:", "").Replace("SHOW:", "")

        Dim ezfpColumn As ezfpGridColumnParams
        Dim i As Integer
        ' Set when the title column becomes visible. That case rebuilds the whole page instead of
        ' toggling the column by script.
        Dim bDoFullRefresh As Boolean = False

        'if user attempts to remove title column (the last visible column)
        'first update that data...
        If toggle = 0 Then
            ' Counts the other visible non-fixed columns, so the last one cannot be hidden. If
            ' only title and filename are visible, hiding filename counts 1 (title) and goes
            ' ahead; if only filename is visible, the count is 0 and the request is refused.
            Dim visibileColumnCount As Integer = 0
            For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In g_pictureGridColumnParams
                Dim columnName As String = kvp.Value.columnId
                If (columnName <> "thumb" AndAlso
                    columnName <> "id" AndAlso
                    columnName <> "checksum" AndAlso
                    columnName <> "bookmarks" AndAlso
                    columnName <> "irating") Then
                    If (columnName <> columnid AndAlso
                        kvp.Value.columnVisibility = "visible") Then
                        visibileColumnCount += 1
                    End If
                End If
            Next

            If visibileColumnCount = 0 Then
                ' Leaves before any state is changed or saved.
                frmEZFPMessageBox.showEZFPMsgBox("Unable to hide this column, 1 column must remain visible.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            End If
        End If

        If columnid = "SHOWALL" Then
            For i = 0 To g_pictureGridColumnParams.Count - 1
                ezfpColumn = g_pictureGridColumnParams.Values(i)
                Dim columnName As String = ezfpColumn.columnId
                If (columnName <> "thumb" AndAlso
                    columnName <> "id" AndAlso
                    columnName <> "checksum" AndAlso
                    columnName <> "bookmarks" AndAlso
                    columnName <> "irating") Then
                    ' Showing all while title is hidden switches to a full refresh, and the script
                    ' updates below are skipped.
                    If ezfpColumn.columnId = "title" AndAlso
                        ezfpColumn.columnVisibility = "hidden" Then bDoFullRefresh = True
                    ezfpColumn.columnVisibility = "visible"
                    g_pictureGridColumnParams(ezfpColumn.columnId) = ezfpColumn
                End If
            Next
            If Not bDoFullRefresh Then
                execJSScript(WebBrowser2, "doToggleColumnVisibility(""ALL"", 1);", True)

                ' Newer IE uses the list-style field picker, which marks items with a selected
                ' attribute; older IE uses the checkbox list.
                If IEVersion > oldIEVersion Then
                    execJSScript(WebBrowser2, "$('.image-grid-fields .lbjs-item').each(function () { $(this).attr('selected','selected'); });", True)
                Else
                    execJSScript(WebBrowser2, "$('#image-grid-fields :checkbox').each(function () { $(this).prop('checked', true); });", True)
                End If
            End If
        Else
            ' Toggle values other than 0 or 1 leave visibility as it is, but the script below
            ' still runs with that value.
            ezfpColumn = g_pictureGridColumnParams(columnid)
            Select Case toggle
                Case 0
                    ezfpColumn.columnVisibility = "hidden"
                Case 1
                    ezfpColumn.columnVisibility = "visible"
            End Select
            g_pictureGridColumnParams(columnid) = ezfpColumn

            ' Only showing title forces a full refresh. Hiding title is handled by script like any
            ' other column.
            Select Case columnid
                Case "title"
                    If ezfpColumn.columnVisibility = "visible" Then bDoFullRefresh = True
            End Select

            If Not bDoFullRefresh Then
                execJSScript(WebBrowser2, "doToggleColumnVisibility(""" & columnid & """, " & toggle & ");", True)
                Dim colToggleState As String

                If IEVersion > oldIEVersion Then
                    colToggleState = If(toggle = 0, "$(this).removeAttr('selected');", "$(this).attr('selected','selected');")
                    ' The picker item is matched by its text against columnName (the display
                    ' name), not columnId.
                    execJSScript(WebBrowser2, "$('.image-grid-fields .lbjs-item').each(function () { var value = $(this).html(); if (value == '" & ezfpColumn.columnName & "'){" & colToggleState & "} });", True)
                Else
                    colToggleState = If(toggle = 0, "$(this).prop('checked', false);", "$(this).prop('checked', true);")
                    execJSScript(WebBrowser2, "$('#image-grid-fields :checkbox').each(function () { var value = $(this).val(); if (value == '" & ezfpColumn.columnName & "'){" & colToggleState & "} });", True)
                End If

            End If

        End If

        ' Every path that passes the last-visible-column check saves the column settings.
        picturegrid_doSaveGridColumnData()

        'the requested column to toggle was the title column
        If bDoFullRefresh Then
            ' Zeroing the count and setting brefreshPicsPage before raising the page event makes
            ' the page rebuild with the title column.
            totalPictureCount = 0
            brefreshPicsPage = True
            doRaiseImagePageEvent("", 1, False, False, 0, -1, False, False, False, False)
        End If

        ' Rows are re-highlighted after any show or full refresh. A plain hide skips this step.
        If columnid = "SHOWALL" Or toggle = 1 Or bDoFullRefresh Then picturegrid_doHighlightSelectedRowsinGrid()
    End Sub

    ''' <summary>
    ''' Builds "name:id:width:visibility" for each column in dictionary enumeration order, joined by
    ''' commas. Two columns give "Title:title:150:visible,Name:filename:200:hidden". The string is
    ''' split with a size of 200 and stored as ezfppicturegridcolumns1, ezfppicturegridcolumns2, and
    ''' so on.
    ''' </summary>
    Public Sub picturegrid_doSaveGridColumnData()
        Dim columnSetting As String = ""
        For Each pgColumn As KeyValuePair(Of String, ezfpGridColumnParams) In g_pictureGridColumnParams
            Dim ezfpGridColumn As ezfpGridColumnParams = pgColumn.Value
            ' Adds a comma only between entries, never before the first one.
            If columnSetting.Trim.Length > 0 Then columnSetting += ","
            columnSetting = columnSetting & ezfpGridColumn.columnName & ":" & ezfpGridColumn.columnId & ":" & ezfpGridColumn.columnWidth & ":" & ezfpGridColumn.columnVisibility
        Next

        Dim configValue As List(Of String) = splitStringIntoList(columnSetting, 200)
        Dim configCount As Integer = 0
        For Each serializedConfig In configValue
            configCount += 1
            setConfigValueByParam("ezfppicturegridcolumns" & configCount, serializedConfig.ToString(), Nothing, False, False)
        Next
    End Sub

    ''' <summary>
    ''' Runs once per column in the new order, with idx counting from 0 to the column count minus
    ''' one. The static dictionary stages the new order across these calls.
    ''' </summary>
    Public Sub picturegrid_doGridColumnReorder(columnName As String, idx As Integer)
        Static g_ezfpGridColumns As New Dictionary(Of String, ezfpGridColumnParams)
        Dim pgc As ezfpGridColumnParams

        ' Index 0 starts a new reorder, so anything left from an earlier sequence is dropped.
        If idx = 0 Then
            g_ezfpGridColumns.Clear()
        End If

        ' Lookup uses the lowercased name, so the dictionary keys must be lowercase ids; a missing
        ' key throws KeyNotFoundException. A repeated column is added only once.
        columnName = columnName.ToLower(Globalization.CultureInfo.InvariantCulture)
        pgc = g_pictureGridColumnParams(columnName)
        If Not g_ezfpGridColumns.ContainsKey(pgc.columnId) Then g_ezfpGridColumns.Add(pgc.columnId, pgc)

        ' On the last index the shared dictionary is rebuilt in the staged insertion order, which
        ' becomes the order the save writes out.
        If idx = g_pictureGridColumnParams.Count - 1 Then
            g_pictureGridColumnParams.Clear()
            For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In g_ezfpGridColumns
                pgc = g_ezfpGridColumns.Item(kvp.Key)
                g_pictureGridColumnParams.Add(kvp.Key, pgc)
            Next

            picturegrid_doSaveGridColumnData()
        End If
    End Sub

    ''' <summary>
    ''' Fixed columns and hidden columns keep their width. The new width stays in memory here and
    ''' reaches the config on the next save.
    ''' </summary>
    Public Sub picturegrid_doGridColumnResize(columnid As String, columnWidth As Integer)
        Select Case columnid
            Case "thumb", "id", "checksum", "bookmarks", "irating"
            Case Else
                Dim pgc As ezfpGridColumnParams = g_pictureGridColumnParams(columnid)
                If pgc.columnVisibility = "visible" Then
                    pgc.columnWidth = columnWidth
                    g_pictureGridColumnParams(columnid) = pgc
                End If
        End Select
    End Sub

    ''' <summary>
    ''' idx arrives 1-based and is turned into a 0-based index into tblPictures.
    ''' </summary>
    Public Sub picturegrid_doGridRowHover(pid As String, idx As Integer)
        ' The static last path stops repeated hover events over the same row from reopening the
        ' popup. It is updated before the file check, so a missing file is also not checked again.
        Static currImageFilename As String = ""
        idx -= 1

        Try
            If currImageFilename <> tblPictures(idx).fullpath & tblPictures(idx).filename Then
                currImageFilename = tblPictures(idx).fullpath & tblPictures(idx).filename
                If Not File.Exists(tblPictures(idx).fullpath & tblPictures(idx).filename) Then Exit Sub
                Dim thumbFile As String = getImageThumbnailByID(pid)
                validateImageThumbFilenameLength(thumbFile)
                ' If no thumbnail file exists, the no-thumbnail image is resized into vthumb.jpg
                ' in the local temp folder and that file is shown.
                If File.Exists(ezfpImageThumbFolder & thumbFile) Then
                    thumbFile = ezfpImageThumbFolder & thumbFile
                    doShowImageHover(thumbFile, "", Me, True, 0, 0, False, 0, False, New Point())
                Else
                    ResizeImage(EZFP_THUMBNAIL_NONE_LOCAL, LocalAppDataTempFolder & "\vthumb.jpg", 0.5, False, 0, 0, 0, False, 0, 0, False, Nothing, 0, 0, False, False, False, False, -1, False, False)
                    doShowImageHover(LocalAppDataTempFolder & "\vthumb.jpg", "", Me, True, 0, 0, False, 0, False, New Point())
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fixed, tags and title columns are not sortable, and the request is ignored.
    ''' </summary>
    Public Sub picturegrid_doGridSort(columnName As String, sortdirection As String)
        Select Case columnName.ToLower(Globalization.CultureInfo.InvariantCulture)
            Case "itemnum", "thumb", "id", "checksum", "bookmarks", "thumbnail"
                Exit Sub
            Case "tags", "title"
                Exit Sub
            Case Else

        End Select

        ' On the current sort key, a direction equal to the current one flips it: ASC while
        ' already ascending becomes descending, and any other direction keeps the current one. A
        ' new key takes asc from the direction. An empty direction leaves asc unchanged.
        If sortdirection <> "" Then
            If columnName = g_imagesort.key Then
                If sortdirection = "ASC" And g_imagesort.asc = True Then
                    g_imagesort.asc = False
                ElseIf sortdirection = "DESC" And g_imagesort.asc = False Then
                    g_imagesort.asc = True
                End If
            Else
                g_imagesort.asc = IIf(sortdirection = "ASC", True, False)
            End If
        End If

        ' This match is case-sensitive, unlike the lowercased check above. Columns not listed here
        ' update g_imagesort but run no sort.
        Select Case columnName
            Case "id"
                doPictureOptions(11)
            Case "filedate"
                doPictureOptions(4)
            Case "filename"
                doPictureOptions(5)
            Case "filesize"
                doPictureOptions(6)
            Case "rating"
                doPictureOptions(7)
            Case "dimensions"
                doPictureOptions(12)
            Case "fullpath"
                doPictureOptions(13)
            Case "type"
                doPictureOptions(14)
        End Select
    End Sub

    ''' <summary>
    ''' rowsselected is a comma-separated list of 0-based tblPictures indexes. Nothing happens while
    ''' a select-all event is in progress.
    ''' </summary>
    Public Sub picturegrid_doGridItemSelectionEventComplete(rowsselected As String)
        Dim selectedImagesArray() As String
        Dim idx As Integer

        If Not bListSelectionAllEvent Then
            selectedImagesArray = Split(rowsselected, ",")

            ' First pass: any picture flagged selected whose index is not in the list is
            ' deselected and unhighlighted, and also on the page if its row is shown.
            For Each pic In tblPictures.FindAll(Function(t) t.selected)
                idx = tblPictures.FindIndex(Function(t) t.ID = pic.ID)
                If Not idx > -1 Then Continue For
                ' The integer index is compared with the string entries as text.
                If Not selectedImagesArray.Contains(idx) Then
                    toggleSelectedImage_ByIdx(idx, False)
                    toggleHighlightedImage_ByIdx(idx, False)
                    If isImageVisibleOnPage(idx) Then doUnHighlightMediaOnPage(tblPictures(idx).ID)
                End If
            Next

            ' Second pass: only highlights listed rows. Empty entries, such as from an empty list
            ' or a trailing comma, are skipped. The selected flag itself is set per row by
            ' picturegrid_doGridItemSelectionEvent.
            For Each i As String In selectedImagesArray
                If i = "" Then Continue For
                If tblPictures(CInt(i)).highlighted = False Then
                    toggleHighlightedImage_ByIdx(CInt(i), True)
                    If isImageVisibleOnPage(CInt(i)) Then doHighlightMediaOnPage(tblPictures(CInt(i)).ID, False, True)
                End If
            Next

            doUpdateSelectedMediaDisplay(mediaTypes.picture, False)
            ' With exactly one picture selected and the info window open, the window switches to
            ' that picture only if it shows a different ID. Errors are ignored.
            If getSelectedImages_Count() = 1 AndAlso frmMediaInfo.Visible Then
                Try
                    If tblPictures.Find(Function(t) t.selected).ID <> CDbl(frmMediaInfo.currentContentID) Then doShowImageInfoByIdx(tblPictures.FindIndex(Function(t) t.selected), -1)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' imagePageView 3 checks the grid's visible items; any other view checks the thumbnail view's.
    ''' </summary>
    Private Function isImageVisibleOnPage(idx As Integer) As Boolean
        Dim bIsVisible As Boolean = False
        If imagePageView = 3 Then
            If g_VisibleMediaItems.imageGrid.ContainsKey(tblPictures(idx).ID) Then bIsVisible = True
        Else
            If g_VisibleMediaItems.imageThumb.ContainsKey(tblPictures(idx).ID) Then bIsVisible = True
        End If
        Return bIsVisible
    End Function

    ''' <summary>
    ''' Marks the row selected and makes it the context picture; highlighting is left to
    ''' picturegrid_doGridItemSelectionEventComplete.
    ''' </summary>
    Public Sub picturegrid_doGridItemSelectionEvent(idx As Integer)
        toggleSelectedImage_ByIdx(idx, True)
        setPictureContextID(tblPictures(idx).ID)
    End Sub

    Public Sub picturegrid_doClearSelectedRows()
        ' Does nothing before initial loading completes or when the images page is not shown.
        If bLoadInitComplete = False Or iImagePage <> IMAGE_PAGE_IMAGES Then Exit Sub
        execJSScript(WebBrowser2, "doClearSelectedRows();", True)

        doClearSelectedImages()
        doUpdateSelectedMediaDisplay(mediaTypes.picture, False)
    End Sub

    Public Sub picturegrid_doSelectAllGridRows()
        execJSScript(WebBrowser2, "doSelectAllGridRows();", True)
        ' During a select-all event the display update is skipped.
        If Not bListSelectionAllEvent Then doUpdateSelectedMediaDisplay(mediaTypes.picture, False)
    End Sub

    Public Sub picturegrid_doSelectRowByIndex(idx As String, Optional scrollintoview As Boolean = True, Optional bypassSelectEvent As Boolean = False)
        ' The two flags are passed to the page script as 1 or 0.
        execJSScript(WebBrowser2, "doSelectRowByIndex('" & idx & "', " & IIf(scrollintoview, "1", "0") & ", " & IIf(bypassSelectEvent, "1", "0") & ");", True)
    End Sub

    ''' <summary>
    ''' Finds the picture by idx first, then by id, then by path and filename, and fills in the
    ''' other values. Nothing happens if it is already selected. Otherwise the grid selects the row,
    ''' scrolls it into view and raises the select event.
    ''' </summary>
    Public Sub selectPictureInList(fullpath As String, filename As String, Optional id As Integer = -1, Optional idx As Integer = -1)

        If idx > -1 Then
            fullpath = tblPictures(idx).fullpath
            filename = tblPictures(idx).filename
            id = tblPictures(idx).ID
        ElseIf id > -1 Then
            idx = tblPictures.FindIndex(Function(t) t.ID = id)
            fullpath = tblPictures(idx).fullpath
            filename = tblPictures(idx).filename
        ElseIf fullpath <> "" And filename <> "" Then
            idx = tblPictures.FindIndex(Function(t) t.fullpath = fullpath And t.filename = filename)
            id = tblPictures(idx).ID
        End If
        If getSelectedImages_ContainsID(id) Then Exit Sub

        picturegrid_doSelectRowByIndex(idx, True, False)
    End Sub

#End Region


#End Region

#End Region




End Class
