' Lets the user edit category, folder, tag and media item names in place inside the embedded
' browser views, and fills in per-video details in the background. doEZFPEditableInput with cmd 1
' swaps a cell's text for an input box whose data attributes carry the arguments needed to restore
' it, and with cmd 0 puts the display text back. doEZFPEditableUpdate takes the typed value and
' either passes it to a rename or save routine or restores the cell. doGetVideoProps queues a grid
' position in g_ezfpVideoProps and starts bgwVideoProps; DoWork fills each queued entry,
' ProgressChanged writes the results into WebBrowser1, and RunWorkerCompleted restarts the worker
' or clears the queue.
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient
Imports System.Collections.Concurrent
Imports Microsoft.WindowsAPICodePack.Shell
Imports Newtonsoft.Json
Imports HtmlAgilityPack

Partial Public Class frmMain
    Inherits MyMediaViewer.EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Browser Control"

    ''' <summary>
    ''' Works in two steps: it first works out msg, the current text of the targeted item for the
    ''' active media type and object context, and then acts on cmd. cmd 0 removes the input box and
    ''' writes the display text back into divID; cmd 1 replaces divID's contents with an input box
    ''' prefilled with msg. The arguments mean different things per context: id is a category
    ''' number, folder position, tag index or item id, and for folders idx is also stored as
    ''' data-root.
    ''' </summary>
    Public Sub doEZFPEditableInput(ByVal cmd As Integer, ByVal id As Integer, ByVal idx As Integer, ByVal divID As String, ByVal typ As Integer)
        'typ(0) = Normal video list
        'typ(1) = Spreadsheet list

        If g_chkMediaHashExists Then
            doCheckMediaHash()
            Return
        End If

        ' These flags pick which input markup cmd 1 builds; when none is set, the target is
        ' treated as a single displayed media item.
        Dim isVideoCategoryObject As Boolean = False
        Dim isVideoFolderObject As Boolean = False
        Dim isVideoTagObject As Boolean = False


        Dim msg As String = ""

        Dim wb As WebBrowser
        ' The same Select also picks the browser: WebBrowser1 for movies and WebBrowser2 for
        ' anything else. The context flags come from g_VideoObjectContext or g_ImageObjectContext
        ' to match.
        Select Case mediaType
            Case mediaTypes.movies
                Select Case g_VideoObjectContext
                    Case eVideoObjectContext.VideoCategory
                        isVideoCategoryObject = True
                    Case eVideoObjectContext.VideoFolder
                        isVideoFolderObject = True
                    Case eVideoObjectContext.VideoTagCategory
                        isVideoTagObject = True
                End Select
                wb = WebBrowser1
            Case Else
                Select Case g_ImageObjectContext
                    Case eVideoObjectContext.VideoCategory
                        isVideoCategoryObject = True
                    Case eVideoObjectContext.VideoFolder
                        isVideoFolderObject = True
                    Case eVideoObjectContext.VideoTagCategory
                        isVideoTagObject = True
                End Select
                wb = WebBrowser2
        End Select

        'id - position of item within it's category
        'idx - position of item within full collection (mediaviewitems)
        Select Case mediaType
            Case eMediaType.VIDEO
                Select Case g_VideoObjectContext
                    Case eVideoObjectContext.VideoCategory
                        ' id is one-based here, so category 1 reads index 0 from
                        ' getMediaFolderCategoryByIdx.
                        msg = getMediaFolderCategoryByIdx(id - 1, eMediaType.VIDEO)
                    Case eVideoObjectContext.VideoFolder
                        msg = getFolderNameByPosition(id, eMediaType.VIDEO)
                    Case eVideoObjectContext.DisplayedVideo
                        msg = IO.Path.GetFileNameWithoutExtension(g_videoGridRows(idx).fileName)
                        ' And binds tighter than Or, so this reads as (title not blank And titles
                        ' displayed And typ = 0) Or typ = 2. Example: typ 0 with a title and
                        ' titles on gives the title; typ 1 gives the file name; typ 2 gives the
                        ' title even when it is blank.
                        If g_videoGridRows(idx).title <> "" And g_videoDisplayObject.displayVideoTitle = True And typ = 0 Or typ = 2 Then
                            msg = g_videoGridRows(idx).title
                        End If
                    Case eVideoObjectContext.VideoTagCategory
                        msg = CStr(g_VideoTagCategory(id))
                End Select
            Case eMediaType.IMAGE
                Select Case g_ImageObjectContext
                    Case eVideoObjectContext.VideoCategory
                        msg = getMediaFolderCategoryByIdx(id - 1, eMediaType.IMAGE)
                    Case eVideoObjectContext.VideoFolder
                        msg = getFolderNameByPosition(id, eMediaType.IMAGE)
                    Case eVideoObjectContext.DisplayedVideo
                        ' gPicture is a shared field, set here before the cmd switch so the cmd 0
                        ' branch below can reuse it. An empty path leaves the method before any
                        ' change to the page.
                        gPicture = tblPictures(idx).fullpath & tblPictures(idx).filename
                        If gPicture.Trim.Length = 0 Then Exit Sub
                        msg = IO.Path.GetFileNameWithoutExtension(gPicture)
                        ' For images only typ 2 edits the title; every other typ edits the file
                        ' name without its extension.
                        If typ = 2 Then
                            msg = tblPictures(idx).title
                        End If
                    Case eVideoObjectContext.VideoTagCategory
                        msg = CStr(g_ImageTagCategory(id))
                End Select
        End Select


        Select Case cmd
            Case 0
                ' Any input box still in the page is removed before the cell text is restored.
                execJSScript(wb, "if($('#ezfp-editable-input').length > 0){$('#ezfp-editable-input').remove();}", False)

                Select Case mediaType
                    Case eMediaType.VIDEO
                        Select Case g_VideoObjectContext
                            Case eVideoObjectContext.VideoCategory
                                msg = getMediaFolderCategoryByIdx(id - 1, eMediaType.VIDEO)
                                updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                            Case eVideoObjectContext.VideoFolder
                                ' The folder path from totalFolders has the multi-folder and root
                                ' markers stripped and gets a trailing slash from addSlash before
                                ' it becomes a display name. idx = 1 is passed as a Boolean, and
                                ' it comes from the same value that cmd 1 stores as data-root.
                                Dim parentFolder As String = l_videoFolderInfo.totalFolders(id)
                                parentFolder = parentFolder.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                                parentFolder = addSlash(parentFolder)
                                parentFolder = getVideoFolderDisplayNameByPath(parentFolder, idx = 1, False)
                                updateInnerHTML(wb, divID, parentFolder)
                            Case eVideoObjectContext.DisplayedVideo
                                ' The same precedence as above picks between title and file name.
                                ' The file name keeps its extension only when
                                ' chkAlwaysShowMediaExtension is on.
                                If g_videoGridRows(idx).title <> "" And g_videoDisplayObject.displayVideoTitle = True And typ = 0 Or typ = 2 Then
                                    msg = g_videoGridRows(idx).title
                                    updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                                Else
                                    msg = If(g_videoDisplayObject.chkAlwaysShowMediaExtension, IO.Path.GetFileName(g_videoGridRows(idx).fileName), IO.Path.GetFileNameWithoutExtension(g_videoGridRows(idx).fileName))
                                    updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                                End If
                            Case eVideoObjectContext.VideoTagCategory
                                msg = CStr(g_VideoTagCategory(id))
                                updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                        End Select
                    Case eMediaType.IMAGE
                        Select Case g_ImageObjectContext
                            Case eVideoObjectContext.VideoCategory
                                msg = getMediaFolderCategoryByIdx(id - 1, eMediaType.IMAGE)
                                updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                            Case eVideoObjectContext.VideoFolder
                                Dim parentFolder As String = l_pictureFolderInfo.totalFolders(id)
                                parentFolder = parentFolder.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                                parentFolder = addSlash(parentFolder)
                                parentFolder = getImageFolderDisplayNameByPath(parentFolder, idx = 1, False)
                                updateInnerHTML(wb, divID, parentFolder)
                            Case eVideoObjectContext.DisplayedVideo
                                ' typ 2 restores the title. Otherwise the file name comes from
                                ' gPicture, set in the first block, and is shown with or without
                                ' its extension according to chkAlwaysShowMediaExtension.
                                If typ = 2 Then
                                    msg = tblPictures(idx).title
                                    updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                                    tblPictures(idx).title = msg
                                Else
                                    msg = If(g_imageDisplayObject.chkAlwaysShowMediaExtension, IO.Path.GetFileName(gPicture), IO.Path.GetFileNameWithoutExtension(gPicture))
                                    updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                                End If
                            Case eVideoObjectContext.VideoTagCategory
                                msg = CStr(g_ImageTagCategory(id))
                                updateInnerHTML(wb, divID, WebUtility.HtmlEncode(msg))
                        End Select
                End Select


            Case 1
                ' msg is HTML-encoded once so that quotes and angle brackets in a name stay inside
                ' the value attribute of the input built below.
                msg = WebUtility.HtmlEncode(msg)
                If isVideoCategoryObject Then
                    ' Before a new box replaces divID, the script looks for a box that is already
                    ' open and calls doEZFPEditableInput with cmd 0 through window.external, using
                    ' that box's data attributes, so the earlier cell gets its text back. For
                    ' categories, data-catnum comes back as id and data-parentid as divID.
                    execJSScript(wb, "if($('#ezfp-editable-input').length > 0){window.external.doEZFPEditableInput(0, $('#ezfp-editable-input').attr('data-catnum'), 0, $('#ezfp-editable-input').attr('data-parentid'), 0);}", True)
                    updateInnerHTML(wb, divID, "<input style=""width:80% !important;"" id=""ezfp-editable-input"" value=""" & msg & """ data-catnum=""" & CStr(id) & """ data-parentid=""" & divID & """ />")
                ElseIf isVideoFolderObject Then
                    execJSScript(wb, "if($('#ezfp-editable-input').length > 0){window.external.doEZFPEditableInput(0, $('#ezfp-editable-input').attr('data-position'), $('#ezfp-editable-input').attr('data-root'), $('#ezfp-editable-input').attr('data-parentid'), 0);}", True)
                    ' Folder boxes carry data-position (id) and data-root (idx) so the cmd 0
                    ' callback can rebuild the folder display name.
                    updateInnerHTML(wb, divID, "<input style=""width:80% !important;"" id=""ezfp-editable-input"" value=""" & msg & """ data-position=""" & CStr(id) & """ data-root=""" & CStr(idx) & """ data-parentid=""" & divID & """ />")
                ElseIf isVideoTagObject Then
                    ' Tag boxes only need the tag index and the parent element, and idx and typ
                    ' come back as 0.
                    execJSScript(wb, "if($('#ezfp-editable-input').length > 0){window.external.doEZFPEditableInput(0, $('#ezfp-editable-input').attr('data-position'), 0, $('#ezfp-editable-input').attr('data-parentid'), 0);}", True)
                    updateInnerHTML(wb, divID, "<input style=""width:80% !important;"" id=""ezfp-editable-input"" value=""" & msg & """ data-position=""" & CStr(id) & """ data-parentid=""" & divID & """ />")
                Else
                    ' Media item boxes store id, idx and typ so the cmd 0 callback makes the same
                    ' title-or-file-name choice. The box is 98% wide for movies and 95% otherwise.
                    execJSScript(wb, "if($('#ezfp-editable-input').length > 0){window.external.doEZFPEditableInput(0, $('#ezfp-editable-input').attr('data-id'), $('#ezfp-editable-input').attr('data-position'), $('#ezfp-editable-input').attr('data-parentid'), $('#ezfp-editable-input').attr('data-type'));}", True)
                    updateInnerHTML(wb, divID, "<input style=""width:" & If(mediaType = mediaTypes.movies, "98%", "95%") & " !important;"" id=""ezfp-editable-input"" value=""" & msg & """ data-parentid=""" & divID & """ data-id=""" & CStr(id) & """ data-position=""" & CStr(idx) & """ data-type=""" & CStr(typ) & """/>")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Receives the typed value for the box opened by doEZFPEditableInput and, per context,
    ''' compares it with the current name held in cat. A changed value goes to the matching rename
    ''' or save routine; otherwise the box is removed and divID gets its original text back.
    ''' Category, folder and tag renames return right after the call without touching the box, while
    ''' item edits always rewrite the cell with the row's current name or title.
    ''' </summary>
    Public Sub doEZFPEditableUpdate(ByVal id As Integer, ByVal idx As Integer, ByVal divID As String, ByVal typ As Integer, ByVal value As String)
        'typ(0) = Normal video list
        'typ(1) = Spreadsheet list

        If g_chkMediaHashExists Then
            doCheckMediaHash()
            Return
        End If


        Dim cat As String = ""


        Dim wb As WebBrowser
        Select Case mediaType
            Case mediaTypes.movies
                wb = WebBrowser1
            Case Else
                wb = WebBrowser2
        End Select

        ' A Nothing value becomes empty and the value is trimmed, so input made only of spaces
        ' counts as blank and triggers no rename.
        If IsNothing(value) Then value = ""
        value = value.Trim


        Select Case mediaType
            Case eMediaType.VIDEO
                Select Case g_VideoObjectContext
                    Case eVideoObjectContext.VideoCategory
                        cat = getMediaFolderCategoryByIdx(id - 1, eMediaType.VIDEO)
                        ' A rename needs a non-blank value that differs from the current name.
                        ' renameVideoCategory gets the old name, 1 and the new name, and the
                        ' method returns without restoring the cell.
                        If Trim(value) <> "" And value <> cat Then
                            'value -> name, 1 -> category
                            frmSettings.renameVideoCategory(cat, 1, value)
                            Return
                        Else
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, WebUtility.HtmlEncode(cat))
                        End If
                    Case eVideoObjectContext.VideoFolder
                        ' The folder path is built the same way as in doEZFPEditableInput. The
                        ' comparison, however, uses getFolderNameByPosition, so the typed value is
                        ' checked against the folder name while doRenameFolder receives the full
                        ' slash-terminated path.
                        Dim parentFolder As String = l_videoFolderInfo.totalFolders(id)
                        parentFolder = parentFolder.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                        parentFolder = addSlash(parentFolder)
                        cat = getFolderNameByPosition(id, eMediaType.VIDEO)
                        If Trim(value) <> "" And cat <> value Then
                            doRenameFolder(parentFolder, value)
                            Return
                        Else
                            parentFolder = getVideoFolderDisplayNameByPath(parentFolder, idx = 1, False)
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, parentFolder)
                        End If
                    Case eVideoObjectContext.DisplayedVideo
                        cat = IO.Path.GetFileNameWithoutExtension(g_videoGridRows(idx).fileName)
                        ' Title mode uses the same precedence as in doEZFPEditableInput. A changed
                        ' value is saved through saveVideoTitle with the row's full path and file
                        ' name. A blank value is saved as well, because only inequality is
                        ' checked.
                        If g_videoGridRows(idx).title <> "" And g_videoDisplayObject.displayVideoTitle = True And typ = 0 Or typ = 2 Then
                            cat = g_videoGridRows(idx).title
                            If cat <> value Then
                                saveVideoTitle(id, g_videoGridRows(idx).fullpath & g_videoGridRows(idx).fileName, value, False, False)
                            End If
                            ' The title is read again from the grid row, with Nothing becoming
                            ' empty, so the cell shows whatever the row holds after the save. In
                            ' the normal list (typ 0) a blank title falls back to the file name.
                            value = If(g_videoGridRows(idx).title, "")
                            If value.Trim.Length = 0 AndAlso typ = 0 Then
                                value = If(g_videoDisplayObject.chkAlwaysShowMediaExtension, IO.Path.GetFileName(g_videoGridRows(idx).fileName), IO.Path.GetFileNameWithoutExtension(g_videoGridRows(idx).fileName))
                            End If
                        Else
                            ' String.Compare returns non-zero when the names differ ignoring case,
                            ' and that Integer converts to True. Example: cat "beach" with value
                            ' "Beach" gives 0, so no rename happens; value "beach2" gives
                            ' non-zero, and doRenameVideo runs with the row's path, file name,
                            ' position and ID.
                            If value.Length > 0 AndAlso String.Compare(cat, value, StringComparison.InvariantCultureIgnoreCase) Then
                                doRenameVideo(g_videoGridRows(idx).fullpath, g_videoGridRows(idx).fileName, idx, g_videoGridRows(idx).ID, value, True, False)
                            End If
                            ' The cell is refilled from the row's file name, not from the typed
                            ' value.
                            value = If(g_videoDisplayObject.chkAlwaysShowMediaExtension, IO.Path.GetFileName(g_videoGridRows(idx).fileName), IO.Path.GetFileNameWithoutExtension(g_videoGridRows(idx).fileName))
                        End If
                        execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                        updateInnerHTML(wb, divID, WebUtility.HtmlEncode(value))
                    Case eVideoObjectContext.VideoTagCategory
                        cat = CStr(g_VideoTagCategory(id))
                        If Trim(value) <> "" And value <> cat Then
                            ' The tag's category comes from the global tag collection with angle
                            ' brackets stripped. If that is blank, the currently selected tag
                            ' category is used, and "Recently Used" is replaced by
                            ' EZFP_UNCATEGORIZED_TAGS. The new value goes through formatTag before
                            ' doRenameTagValueByCategory.
                            Dim tagcat As String = getTagCategoryFromGlobalCollection(eMediaType.VIDEO, CStr(g_VideoTagCategory(id)), True, True, "").Replace("<", "").Replace(">", "")
                            If tagcat.Trim.Length = 0 Then
                                tagcat = getTagCategoryByIdx(g_VideoTagCategoryidx).Replace("<", "").Replace(">", "")
                                If tagcat.Equals("Recently Used") Then
                                    tagcat = EZFP_UNCATEGORIZED_TAGS
                                End If
                            End If
                            value = formatTag(value, False)
                            doRenameTagValueByCategory(tagcat, cat, value, False)
                            Return
                        Else
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, WebUtility.HtmlEncode(cat))
                        End If
                End Select
                '******************************************************************
            Case eMediaType.IMAGE
                Select Case g_ImageObjectContext
                    Case eVideoObjectContext.VideoCategory
                        cat = getMediaFolderCategoryByIdx(id - 1, eMediaType.IMAGE)
                        If Trim(value) <> "" And value <> cat Then
                            frmSettings.renamePictureCategory(cat, 1, value)
                            Return
                        Else
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, WebUtility.HtmlEncode(cat))
                        End If
                    Case eVideoObjectContext.VideoFolder
                        Dim parentFolder As String = l_pictureFolderInfo.totalFolders(id)
                        parentFolder = parentFolder.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                        parentFolder = addSlash(parentFolder)
                        cat = getFolderNameByPosition(id, eMediaType.IMAGE)
                        If Trim(value) <> "" And cat <> value Then
                            doRenameFolder(parentFolder, value)
                            Return
                        Else
                            parentFolder = getImageFolderDisplayNameByPath(parentFolder, idx = 1, False)
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, parentFolder)
                        End If
                    Case eVideoObjectContext.DisplayedVideo
                        ' As in doEZFPEditableInput, the shared gPicture is rebuilt from the row.
                        ' An empty path ends the method with the box still open.
                        gPicture = tblPictures(idx).fullpath & tblPictures(idx).filename
                        If gPicture.Trim.Length = 0 Then Exit Sub
                        cat = IO.Path.GetFileNameWithoutExtension(gPicture)
                        ' typ 2 edits the title: saveImageTitle runs when the value differs, and
                        ' the cell then shows the row's title. Other typ values rename the file
                        ' only when the name differs ignoring case, and the cell then shows the
                        ' file name according to chkAlwaysShowMediaExtension.
                        If typ = 2 Then
                            cat = tblPictures(idx).title
                            If cat <> value Then
                                saveImageTitle(id, gPicture, value, False, False)
                            End If
                            value = tblPictures(idx).title
                        Else
                            If value.Length > 0 AndAlso String.Compare(cat, value, StringComparison.InvariantCultureIgnoreCase) Then
                                doRenameImage(gPicture, value, True, False)
                            End If
                            value = If(g_imageDisplayObject.chkAlwaysShowMediaExtension, IO.Path.GetFileName(gPicture), IO.Path.GetFileNameWithoutExtension(gPicture))
                        End If
                        execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                        updateInnerHTML(wb, divID, WebUtility.HtmlEncode(value))
                    Case eVideoObjectContext.VideoTagCategory
                        cat = CStr(g_ImageTagCategory(id))
                        If Trim(value) <> "" And value <> cat Then
                            ' This is the same lookup as in the video branch, passing 1 as the
                            ' media type. A blank result falls back to the selected image tag
                            ' category as it is.
                            Dim tagcat As String = getTagCategoryFromGlobalCollection(1, CStr(g_ImageTagCategory(id)), True, True, "").Replace("<", "").Replace(">", "")
                            If tagcat.Trim.Length = 0 Then
                                tagcat = getTagCategoryByIdx(g_ImageTagCategoryidx).Replace("<", "").Replace(">", "")
                            End If
                            value = formatTag(value, False)
                            doRenameTagValueByCategory(tagcat, cat, value, False)
                            Return
                        Else
                            execJSScript(wb, "$('#ezfp-editable-input').remove();", False)
                            updateInnerHTML(wb, divID, WebUtility.HtmlEncode(cat))
                        End If
                End Select

        End Select

    End Sub

#End Region


#Region "Background Worker - Get Video Properties"

    ''' <summary>
    ''' Queues a grid position for background loading and makes sure the worker is running. An
    ''' existing entry for the position is left alone, so a repeat request before the queue is
    ''' cleared adds nothing. If the worker is busy, the new entry is picked up by its next pass or
    ''' by the restart in RunWorkerCompleted.
    ''' </summary>
    Public Sub doGetVideoProps(position As Integer, vID As Integer)
        If Not g_ezfpVideoProps.ContainsKey(position) Then
            Dim videoProps As New ezfpVideoProps
            With videoProps
                .vID = vID
                .position = position
                .ptags = ""
                .cast = ""
                .pfps = ""
                .processed = False
            End With
            ' TryAdd on the concurrent dictionary lets this thread add entries while the worker
            ' reads a snapshot.
            g_ezfpVideoProps.TryAdd(position, videoProps)
        End If
        If Not bgwVideoProps.IsBusy Then
            bgwVideoProps.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Scans a snapshot of the queue and returns True as soon as one entry is still unprocessed. An
    ''' empty queue gives False.
    ''' </summary>
    Private Function hasVideoProps() As Boolean
        Dim ret As Boolean = False
        For Each v As ezfpVideoProps In g_ezfpVideoProps.Values.ToList()
            If Not v.processed Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function

    Private Sub bgwVideoProps_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwVideoProps.DoWork
        ' Keeps making passes until every queued entry is processed, so entries added during a
        ' pass are handled in the next one. ToList copies the values, so adding to the dictionary
        ' mid-pass does not disturb the loop.
        While hasVideoProps()
            For Each vp As ezfpVideoProps In g_ezfpVideoProps.Values.ToList()
                Try
                    If Not vp.processed Then
                        vp.ptags = ""
                        vp.pfps = ""
                        vp.ppreviewimgs = ""
                        vp.cast = ""

                        ' Row fields are read by grid position. Fields holding "U" are looked up
                        ' separately below, and other values are used as they are.
                        Dim fpath As String = videogrid_getRowDataByIndex(vp.position, "fullpath")
                        Dim fname As String = videogrid_getRowDataByIndex(vp.position, "filename")
                        Dim bmarks As String = videogrid_getRowDataByIndex(vp.position, "bookmarks")
                        Dim vidclips As String = videogrid_getRowDataByIndex(vp.position, "videoclips")

                        ' If(..., "") turns a Nothing field into an empty string, so the Equals
                        ' and Length calls below do not hit a null reference.
                        vp.ptags = If(videogrid_getRowDataByIndex(vp.position, "tags"), "")
                        vp.cast = If(videogrid_getRowDataByIndex(vp.position, "cast"), "")
                        vp.pfps = If(videogrid_getRowDataByIndex(vp.position, "fps"), "")
                        vp.pplaylists = If(videogrid_getRowDataByIndex(vp.position, "playlists"), "")

                        If vp.ptags.Equals("U") Then
                            vp.ptags = doGetVideoTagInfo(fpath, fname, CStr(vp.vID), vp.position, 1, False, False)
                        End If

                        If vp.cast.Equals("U") Then
                            vp.cast = doGetVideoCastInfo(fpath, fname, CStr(vp.vID), vp.position, 1, False)
                        End If

                        If vp.pplaylists.Equals("U") Then
                            vp.pplaylists = doGetVideoPlaylists(CStr(vp.vID), vp.position, False)
                        End If

                        ' An empty fps is computed from the file only when the file exists.
                        ' Otherwise it stays empty and ProgressChanged skips it.
                        If vp.pfps.Length = 0 Then
                            If IO.File.Exists(fpath & fname) Then
                                vp.pfps = doGetVideoFPS(fpath & fname, vp.vID, False).ToString
                            End If
                        End If

                        ' With the clip overlay option on, clips marked "U" are loaded as preview
                        ' images and written back into the grid row through
                        ' doUpdateVideoDataCollection, but only if that position is still in
                        ' g_videoGridRows. Otherwise the stored clip data is used as it is.
                        If g_videoDisplayObject.chkClipOverlay Then
                            If vidclips.Equals("U") Then
                                vp.ppreviewimgs &= getBookmarkPreviewImgs(vp.vID)

                                If g_videoGridRows.ContainsKey(vp.position) Then
                                    Dim vp2 As videoProps = g_videoGridRows(vp.position)
                                    vp2.videoclips = vp.ppreviewimgs
                                    doUpdateVideoDataCollection(vp2, vp.position)
                                End If

                            Else
                                vp.ppreviewimgs = vidclips
                            End If
                        End If

                        ' isVideoWatchLater returns True outright while the watch-later view is
                        ' active, and otherwise queries the database for each entry.
                        vp.watchlater = isVideoWatchLater(vp.vID)

                        ' The entry is marked processed and stored back under its position before
                        ' it is reported, so hasVideoProps treats it as done.
                        vp.processed = True
                        g_ezfpVideoProps(vp.position) = vp

                        ' ReportProgress hands the entry to bgwVideoProps_ProgressChanged, which
                        ' updates WebBrowser1.
                        bgwVideoProps.ReportProgress(0, vp)
                    End If
                Catch ex As Exception
                    ' A failing entry is still marked processed so the While loop cannot keep
                    ' retrying it. It is never reported, so its page elements stay unchanged.
                    vp.processed = True
                    g_ezfpVideoProps(vp.position) = vp
                End Try
                ' Cancellation is checked after each entry and after each pass. e.Cancel then
                ' tells RunWorkerCompleted that the run was cancelled.
                If bgwVideoProps.CancellationPending Then
                    Exit For
                End If
            Next
            If bgwVideoProps.CancellationPending Then
                Exit While
            End If
        End While
        e.Cancel = bgwVideoProps.CancellationPending
    End Sub

    ''' <summary>
    ''' Writes the playlists markup into element ID, using a span that holds a non-breaking space
    ''' when there are no playlists. Because playlists is ByRef, the placeholder is also written
    ''' back to the caller's argument. Errors are caught and ignored.
    ''' </summary>
    Private Sub doUpdateVideoDisplayWithPlaylists(ByRef wb As WebBrowser, ByRef ID As String, ByRef playlists As String)
        Try
            If playlists.Trim.Length = 0 Then
                playlists = "<span class=""mediaitemlayout"">&nbsp;</span>"
            End If
            updateInnerHTML(wb, ID, playlists)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies one processed entry to WebBrowser1, addressing elements by video ID:
    ''' "&lt;id&gt;_tags", "&lt;id&gt;_cast", "&lt;id&gt;_playlists", "fps&lt;id&gt;",
    ''' "bm_&lt;id&gt;" and "bmg_&lt;id&gt;". Tags and cast are written only when non-blank, while
    ''' playlists are always written.
    ''' </summary>
    Private Sub bgwVideoProps_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwVideoProps.ProgressChanged
        Dim vp As ezfpVideoProps = e.UserState

        If vp.ptags.Trim.Length > 0 Then
            updateInnerHTML(WebBrowser1, CStr(vp.vID) & "_tags", vp.ptags)
        End If

        If vp.cast.Trim.Length > 0 Then
            updateInnerHTML(WebBrowser1, CStr(vp.vID) & "_cast", vp.cast)
        End If

        'If updating playlists by default even if there are none.
        doUpdateVideoDisplayWithPlaylists(WebBrowser1, CStr(vp.vID) & "_playlists", vp.pplaylists)

        ' A value that cannot be parsed leaves fps at 0. Format "#.00" keeps two decimals: "29.97"
        ' shows 29.97, "30" shows 30.00, and 0 shows .00. The raw string, not the formatted one,
        ' is saved to the grid data.
        If vp.pfps.Length > 0 Then
            Dim fps As Double = 0
            Try
                fps = CDbl(vp.pfps)
            Catch ex As Exception

            End Try
            execJSScript(WebBrowser1, "$(""#fps" & CStr(vp.vID) & """).text(""" & Format(fps, "#.00") & """);", False)
            videogrid_doUpdateData(CStr(vp.vID), vp.position, "fps", vp.pfps)
        End If

        If vp.ppreviewimgs.Trim.Length > 0 Then
            ' The clip markup goes inside a single-quoted JavaScript string, so backslashes are
            ' escaped first and quotes after. Escaping backslashes later would double the ones
            ' just added for quotes. Example: it's becomes it\'s.
            Dim clipdata As String = vp.ppreviewimgs
            clipdata = Replace(clipdata, "\", "\\")
            clipdata = Replace(clipdata, "'", "\'")
            clipdata = Replace(clipdata, """", "\""")
            execJSScript(WebBrowser1, "$('#bm_" & CStr(vp.vID) & "').html('" & clipdata & "');", False)
            execJSScript(WebBrowser1, "$('#bm_" & CStr(vp.vID) & "').css('visibility', 'visible');", False)
            execJSScript(WebBrowser1, "$('#bmg_" & CStr(vp.vID) & "').html('" & clipdata & "');", False)
            execJSScript(WebBrowser1, "$('#bmg_" & CStr(vp.vID) & "').css('visibility', 'visible');", False)
        End If

        ' Highlights the watch-later control only outside the watch-later view, and only to switch
        ' it on.
        If Not g_videoDisplayObject.watchlater AndAlso vp.watchlater Then
            updateDisplayWatchLater(vp.vID, True)
        End If

    End Sub

    ''' <summary>
    ''' A cancelled run, or a finished run with nothing pending, clears the whole queue, so later
    ''' requests for the same positions are queued again. If entries arrived after DoWork's last
    ''' check, the worker is restarted to handle them.
    ''' </summary>
    Private Sub bgwVideoProps_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVideoProps.RunWorkerCompleted
        If e.Cancelled Then
            g_ezfpVideoProps.Clear()
        Else
            If hasVideoProps() Then
                bgwVideoProps.RunWorkerAsync()
            Else
                g_ezfpVideoProps.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when element "v&lt;id&gt;_wl" exists. It sets the ezfp-options-highlight class,
    ''' the tooltip and data-wl ('1' on, '0' off) together.
    ''' </summary>
    Private Sub updateDisplayWatchLater(ByVal id As Integer, ByVal toggleOn As Boolean)
        'check watch later option
        execJSScript(WebBrowser1, "if($('#v" & CStr(id) & "_wl').length > 0){$('#v" & CStr(id) & "_wl')." & If(toggleOn, "addClass", "removeClass") & "('ezfp-options-highlight'); $('#v" & CStr(id) & "_wl').attr('title', " & If(toggleOn, "'remove from watch later'", "'add to watch later'") & "); $('#v" & CStr(id) & "_wl').attr('data-wl', " & If(toggleOn, "'1'", "'0'") & ");}", False)
    End Sub

    ''' <summary>
    ''' Opens its own SQL Server Compact connection from the store connection string inside the
    ''' Entity Framework connection db.Connection, and runs a parameterised lookup on
    ''' videowatchlater. Any returned row makes the result True, and no rows gives False.
    ''' </summary>
    Private Function isVideoWatchLater(ByVal id As Integer) As Boolean
        Dim ret As Boolean = False
        If g_videoDisplayObject.watchlater Then Return True
        Dim connGetWatchLaterVideos As New SqlCeConnection()
        Dim csb As EntityConnection = db.Connection
        connGetWatchLaterVideos.ConnectionString = csb.StoreConnection.ConnectionString
        connGetWatchLaterVideos.Open()

        Using cmdGetWatchLaterVideos As New SqlCeCommand("SELECT * FROM videowatchlater WHERE videoid = @videoid", connGetWatchLaterVideos)
            cmdGetWatchLaterVideos.Parameters.Add("@videoid", SqlDbType.Int, 4).Value = id
            Using returnValue As SqlCeDataReader = cmdGetWatchLaterVideos.ExecuteResultSet(ResultSetOptions.None)
                While returnValue.Read()
                    ret = True
                End While
                returnValue.Close()
            End Using
        End Using

        connGetWatchLaterVideos.Close()
        connGetWatchLaterVideos.Dispose()
        Return ret
    End Function

#End Region

End Class
