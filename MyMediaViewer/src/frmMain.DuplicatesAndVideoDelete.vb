' Finds duplicate videos, removes the extra copies, merges tags from duplicates onto the kept
' file, deletes a video's records and files, and exports the selected pictures to CSV.
' doFindVidDuplicates computes checksums for the videos most likely to be duplicates, then
' loadDuplicateVideos lists every row sharing a checksum as a filtered video page.
' doPurgeDuplicateVideos keeps one video from a checksum group, asks for confirmation, and merges
' tags into it. It then removes each other copy through deleteVideoAndThumb and reloads the
' duplicate list. These routines share form state: tblMovies, the duplicate-mode flags
' bFindVidDuplicates and bFindVidDuplicatesMsg, gVideoFiltered and the gmediaContentInfo totals.
Imports System.Data.EntityClient
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


#Region " Find Duplicate Images "
    ''' <summary>
    ''' Gathers the tags of every image in the list and writes the combined set onto the image whose
    ''' ID equals keepID. If the list is empty, or no entry matches keepID, nothing is written.
    ''' </summary>
    Public Sub combineTagsForDuplicateImages(ByRef intblImageDupes As List(Of pictures), ByVal keepID As String, Optional ByVal updatePageTags As Boolean = True)

        Dim newTagsDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim keepFilename As String = ""

        newTagsDictionary.Clear()

        If intblImageDupes.Count > 0 Then
            For Each img As pictures In intblImageDupes
                If keepID = img.ID Then
                    keepFilename = img.fullpath & img.filename
                End If
                ' Every image, the kept one included, loads into the same dictionary, so the kept
                ' file receives the union of all tags; a repeated tag collapses to one dictionary
                ' key.
                loadAssignedKeywords(img.fullpath & img.filename, newTagsDictionary, Nothing, Nothing, 3, False, True, "", False)
            Next

            If keepFilename <> "" Then
                updateKeywordContent(keepFilename, newTagsDictionary, 3, keepID, updatePageTags, "", -1, False)
            End If

        End If
    End Sub
#End Region

#Region " Find Duplicate Videos "
    ''' <summary>
    ''' Runs the duplicate-video search and either shows the duplicates page or reports that none
    ''' were found.
    ''' </summary>
    Public Sub doFindVidDuplicates()

        If g_LicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If

        'Turn on search for duplicate videos.
        bFindVidDuplicates = True

        ensureAllVideosIsChecked()

        DoEvents(False)
        displayStatus("Searching for duplicates...", False, -1, False)
        showCursor(wcWait)

        ' Only videos lacking a checksum whose file size matches at least one other row are
        ' hashed. For example, sizes 100, 100 and 250 select the two 100-byte rows and skip the
        ' 250-byte one, so only likely matches are read from disk.
        Dim sSql As String = "select * from movies where (checksum is null or checksum = '') and filesize in ( select filesize from movies group by filesize having count(*) > 1)"
        tblMovies = getVideosBySQLMain(sSql)

        Dim currVid As Integer = 1
        Dim totalvideos As Integer = tblMovies.Count

        For Each vid As movies In tblMovies

            ' Progress is currVid over totalvideos as a percentage; item 3 of 12 reports 25.
            displayStatus("Possible duplicate: (" & currVid & " of " & totalvideos & ") " & vid.fullpath & vid.filename, False, ((currVid / totalvideos) * 100), False)
            currVid += 1
            calculateAndSetCheckSum(vid.ID, vid.fullpath, vid.filename, "movies", False, False)
        Next

        ' The message flag stays False while the page loads and is set True only after the
        ' duplicates page has been rebuilt.
        bFindVidDuplicatesMsg = False

        ' The duplicate query covers all movies, so copies whose checksums were stored by earlier
        ' runs also appear.
        If loadDuplicateVideos() Then

            remakeVideoPage(False, False)

            displayStatus("", False, -1, False)
            showCursor(wcNormal)

            bFindVidDuplicatesMsg = True
        Else
            'Turn off search for duplicate videos.
            bFindVidDuplicates = False

            displayStatus("", False, -1, False)
            showCursor(wcNormal)

            frmEZFPMessageBox.showEZFPMsgBox("No duplicates found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

    End Sub
    ''' <summary>
    ''' Returns True when at least one checksum is shared by two or more videos and loads those rows
    ''' as the current filtered video page. Sorting by checksum then filename keeps each group of
    ''' copies together.
    ''' </summary>
    Private Function loadDuplicateVideos() As Boolean

        Dim ssql As String = "select * from movies where (checksum is not null and checksum <> '') and checksum in ( select checksum from movies group by checksum having count(*) > 1) ORDER BY checksum, filename"
        tblMovies = getVideosBySQLMain(ssql)

        If tblMovies.Count > 0 Then

            ' Existing search filters are cleared before the duplicate flags are set and
            ' loadMovies runs.
            clearSearchFilters(True, False, False, False, False, False)

            'Turn on search for duplicate videos.
            bFindVidDuplicates = True
            bHasVideoSearchCriteria = True
            gVideoFiltered = True

            loadMovies(True, False)

            ' tblMovies is released after loading, so callers must not read it after a True
            ' result; after a False result it holds the empty query result.
            tblMovies = Nothing

            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' id is the video to keep. The query returns every row sharing its checksum, the kept row
    ''' included, so more than one row means there is something to delete. Any exception inside is
    ''' swallowed without a message.
    ''' </summary>
    Public Sub doPurgeDuplicateVideos(ByVal id As String)

        Try

            Dim ssSQL As String = "select * from movies where (checksum is not null and checksum <> '') and checksum in (select checksum from movies where id = {0})"
            Dim tblDupList As List(Of movies) = getVideosBySQLHelper(ssSQL, id)

            If Not IsNothing(tblDupList) AndAlso tblDupList.Count > 1 Then

                frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

                For Each curVideo In tblDupList
                    'Add all but the selected duplicate to the review list
                    If curVideo.ID <> id Then
                        ' The review list shows only the copies that will be deleted.
                        frmEZFPProcessFiles.doAddFileToList(curVideo.fullpath & curVideo.filename, 0, "")
                    End If
                Next

                ' The count excludes the kept video: three rows mean two deletions and the plural
                ' wording.
                frmEZFPProcessFiles.initMe(1, IIf((tblDupList.Count - 1) > 1, "Delete {#} duplicate videos?", "Delete {#} duplicate video?"), "Confirm", "", False, "")

                If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then


                    ' Tags must be merged before the copies are deleted, because
                    ' deleteVideoAndThumb removes each copy's keyword rows.
                    combineTagsForDuplicateVideos(tblDupList, id, True)


                    'Delete all but the selected duplicate video (and thumb).
                    For Each curVideo In tblDupList
                        If curVideo.ID <> id Then
                            deleteVideoAndThumb(curVideo.fullpath, curVideo.filename, curVideo.ID, False, False)
                        End If
                    Next

                    Me.updateStatusStrip(0, gVideoFiltered, "")

                    ' If no duplicate groups remain, duplicate mode is switched off and navigation
                    ' moves away. Otherwise the page is rebuilt and scrolled back to the previous
                    ' position.
                    If loadDuplicateVideos() = False Then

                        'Turn off search for duplicate videos.
                        bFindVidDuplicates = False

                        frmEZFPMessageBox.showEZFPMsgBox("Duplicate processing complete.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)

                        doMovieNavigate(6, "")

                    Else
                        remakeVideoPage(True, False)
                        moveToLastMoviePosition()
                    End If

                End If

                ' Unticks the kept video's duplicate checkbox in the page. This runs whether or
                ' not the deletion was confirmed. The element id is the video id followed by
                ' _dupechk.
                WebBrowser1.Document.Window.DomWindow.execScript(addExecScriptErrorHandling("document.getElementById('" & id & "_dupechk').src = '../graphics/ezfp_checkbox_off.png'"))

            End If

            tblDupList.Clear()
            tblDupList = Nothing

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Subtitle settings are keyed by the video ID plus a suffix; ID 42 uses 42subtitle and
    ''' 42subtitle_delay.
    ''' </summary>
    Public Sub doDeleteCustomSubtitleParams(ByVal ID As Integer)
        deleteConfigValueByParam(ID & "subtitle", Nothing)
        deleteConfigValueByParam(ID & "subtitle_delay", Nothing)
    End Sub
    ''' <summary>
    ''' Removes all database rows tied to a video, its clip images, cache files, playlist entries
    ''' and thumbnail, and adjusts the content totals. The media file itself is deleted only when
    ''' both optional flags are False.
    ''' </summary>
    Public Sub deleteVideoAndThumb(ByVal fullpath As String, _
                                   ByVal filename As String, _
                                   ByVal id As Integer, _
                                   Optional ByVal thumbonly As Boolean = False, _
                                   Optional ByVal dontDeleteVideoOrThumb As Boolean = False)


        ExecSQL("DELETE movies WHERE id = {0}", id)
        ExecSQL("DELETE keyword WHERE type = {0} AND remoteid = {1}", mediaTypes.movie, id)
        ExecSQL("DELETE mediaart WHERE mediatype = {0} AND remoteid = {1}", mediaTypes.movie, id)

        ExecSQL("DELETE videoscenes WHERE videoid = {0}", id)

        ExecSQL("DELETE videopreview WHERE videoid = {0}", id)
        ExecSQL("DELETE videotransform WHERE videoid = {0}", id)

        ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid = {1}", mediaTypes.moviedescription, id)


        doDeleteCustomSubtitleParams(id)

        ''#Delete all video clips and snapshots.
        Dim sqlconn As SqlCeConnection = New SqlCeConnection()
        Dim objectContext As EntityConnection = CType(db.Connection, EntityConnection)
        sqlconn.ConnectionString = objectContext.StoreConnection.ConnectionString
        sqlconn.Open()

        Using dcmd As SqlCeCommand = New SqlCeCommand("SELECT * FROM videoclips WHERE videoid = @videoid", sqlconn)

            dcmd.Parameters.Add("@videoid", Data.SqlDbType.Int, 4).Value = id

            ' Each clip's image, thumbnail file and description are removed while the reader is
            ' open. The clip rows are deleted only afterwards, so their ids stay readable during
            ' the loop.
            Using dr As SqlCeDataReader = dcmd.ExecuteResultSet(ResultSetOptions.None)

                While dr.Read

                    ' Phase 1 delete the actual clip and thumbs
                    KillFiles(ezfpVideoClipFolder & dr.Item("id") & ".jpg", False)
                    KillFiles(ezfpVideoClipFolder & "thumb_" & dr.Item("id") & ".jpg", False)

                    'Delete the video clip descriptions.
                    ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid = {1}", mediaTypes.clipdescription, dr.Item("id"))

                End While

                dr.Close()
            End Using

        End Using

        sqlconn.Close()
        sqlconn.Dispose()

        'Phase 2 delete the record
        ExecSQL("DELETE videoclips WHERE videoid = {0}", id)

        'Clean blog cache vid
        KillFiles(ezfpCacheFolder & "\bcache\" & id & "_*.jpg", False)
        ExecSQL("DELETE videobookmarks WHERE videoid = {0}", id)

        Try
            ' The size is read from disk before any deletion. If the file is missing, Length
            ' throws and the catch leaves every counter unchanged. Display totals change only
            ' while a filtered view is active.
            Dim vidSize As Long = My.Computer.FileSystem.GetFileInfo(fullpath & filename).Length
            gmediaContentInfo.totalVideos -= 1
            gmediaContentInfo.totalVideoSize -= vidSize

            If gVideoFiltered Then
                gmediaContentInfo.displayVideos -= 1
                gmediaContentInfo.displayVideoSize -= vidSize
            End If

        Catch ex As Exception

        End Try

        Dim chkSum As String = ""

        ' When the checksum option is on, clip rows recorded under the same checksum are also
        ' removed. Otherwise chkSum stays empty and the playlist removal below receives only a
        ' meaningful id.
        If bEZFPChecksum Then

            chkSum = getChecksumByID(id, 2, "")

            If chkSum <> "" Then
                ExecSQL("DELETE videoclips WHERE checksum = {0}", chkSum)
            End If

        End If

        doDeleteVideoFromPlaylist(chkSum, id)

        Try
            ' Thumbnail removal failures are ignored so the remaining cleanup still runs.
            g_VideoThumbnailTools.deleteThumbnail(fullpath & filename, id)

        Catch ex As Exception

        End Try

        ' The media file is removed only when neither thumbonly nor dontDeleteVideoOrThumb is set.
        If Not (thumbonly Or dontDeleteVideoOrThumb) Then

            Try

                If Not thumbonly And Not dontDeleteVideoOrThumb Then

                    If System.IO.File.Exists(fullpath & filename) Then

                        ''remove Read Only attribute for delete
                        Dim attribs As New IO.FileInfo(fullpath & filename)
                        ' The read-only attribute is cleared first so the delete call is not
                        ' refused for a read-only file.
                        If (attribs.Attributes And FileAttributes.ReadOnly) <> 0 Then
                            attribs.Attributes = attribs.Attributes And Not FileAttributes.ReadOnly
                        End If

                        ' Whether the file goes to the recycle bin or is deleted permanently
                        ' follows EZFP_DELETE_TO_RECYCLE_BIN; dialogs appear only on errors.
                        FileIO.FileSystem.DeleteFile(fullpath & filename,
                                                      FileIO.UIOption.OnlyErrorDialogs,
                                                      If(EZFP_DELETE_TO_RECYCLE_BIN, FileIO.RecycleOption.SendToRecycleBin, FileIO.RecycleOption.DeletePermanently))
                    End If

                End If

            Catch ex As Exception

            End Try

            ' If the scenes page is showing this video, its scene state is reset and the page
            ' regenerated with no video. This happens only on the file-deleting path.
            If g_VideoSceneID = id Then

                g_VideoSceneID = -1
                g_VideoSceneName = ""

                doGenerateVideoScenesPage(-1, -1, False, False)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Same merge as the image version, applied to videos with a different type code; the purge
    ''' calls it before deleting copies.
    ''' </summary>
    Public Sub combineTagsForDuplicateVideos(ByRef intblMovieDupes As List(Of movies), ByVal keepID As String, Optional ByVal updatePageTags As Boolean = True)

        Dim newTagsDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim keepFilename As String = ""

        newTagsDictionary.Clear()

        If intblMovieDupes.Count > 0 Then
            For Each vid As movies In intblMovieDupes
                If keepID = vid.ID Then
                    keepFilename = vid.fullpath & vid.filename
                End If
                loadAssignedKeywords(vid.fullpath & vid.filename, newTagsDictionary, Nothing, Nothing, 2, False, True, "", False)
            Next

            If keepFilename <> "" Then
                updateKeywordContent(keepFilename, newTagsDictionary, 2, keepID, updatePageTags, "", -1, False)
            End If

        End If
    End Sub
#End Region

#Region " Grid Context menu handlers "

    Private Sub SetAsDesktopWallpaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAsDesktopWallpaperToolStripMenuItem.Click
        handlePictureContextMenu(ezfpContextMenuAction.wallpaper)
    End Sub


    ''' <summary>
    ''' Turns a possibly Nothing field into text: Nothing gives an empty string, any other value is
    ''' converted by concatenation, so a rating of 7 gives "7".
    ''' </summary>
    Private Function getImageCSVValue(v As Object) As String

        getImageCSVValue = ""

        If Not IsNothing(v) Then
            getImageCSVValue &= v
        End If

    End Function

    ''' <summary>
    ''' Writes a header row, then one row per selected picture, appending each row to the file as it
    ''' is built. Both loops walk g_pictureGridColumnParams in the same order and skip the same four
    ''' column ids, so headers and values stay aligned.
    ''' </summary>
    Private Sub ExportListToCsvToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExportListToCsvToolStripMenuItem1.Click

        If g_LicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If

        If ensureMediaIsSelected(False) Then

            ' Keyboard shortcuts are suppressed during the save dialog and the export, and
            ' re-enabled after the Try block whatever the outcome.
            g_bypassKeyboardShortcuts = True

            Try

                With SaveFileDialog1

                    .FileName = ""
                    .Filter = "CSV files|*.csv"
                    .Title = "Save image list as .csv"

                    If .ShowDialog = Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then

                        DoEvents(False)
                        displayStatus("Creating " & .FileName & "...", False, -1, False)
                        showCursor(wcWait)

                        Dim sb As StringBuilder = New StringBuilder()
                        Dim v As String

                        Dim i As Integer = 0
                        Dim g As Integer = 0

                        For Each li As ezfpGridColumnParams In g_pictureGridColumnParams.Values

                            Select Case li.columnId
                                Case "thumb", "id", "checksum", "thumbnail"
                                    'do nothing
                                Case Else
                                    If i > 0 Then
                                        sb.Append(",")
                                    End If
                                    i += 1
                                    ' Fields are quoted and inner quotes doubled: He said "hi"
                                    ' becomes "He said ""hi""".
                                    sb.Append("""" & Replace(li.columnName, """", """""") & """")
                            End Select

                        Next

                        ' The header write overwrites any existing file; each data row after it is
                        ' appended.
                        QuickWriteFile(.FileName, sb.ToString(), False, False)
                        sb.Clear()

                        ' With no selected pictures the row loop never runs and the file holds
                        ' only the header.
                        Dim cntr As Integer = tblPictures.FindAll(Function(t) (t.selected = True)).Count

                        For Each p In tblPictures.FindAll(Function(t) (t.selected = True))

                            g += 1

                            displayStatus("Exporting " & g & " of " & cntr, False, ((g / cntr) * 100), False)

                            'Loop through all 
                            i = 0

                            For Each li As ezfpGridColumnParams In g_pictureGridColumnParams.Values

                                Dim s As String = li.columnId
                                v = ""

                                Select Case s

                                    Case "thumb", "id", "checksum", "thumbnail"
                                        'do nothing

                                    Case Else

                                        If i > 0 Then
                                            sb.Append(",")
                                        End If
                                        i += 1

                                        Select Case s

                                            Case "title"

                                                ' A missing title becomes the marker U, which
                                                ' triggers a lookup through the grid title routine.
                                                ' A stored title of exactly U is looked up the same
                                                ' way.
                                                v = If(IsNothing(p.title), "U", p.title)

                                                If v.Equals("U") Then
                                                    v = picturegrid_doGetTitle(p.fullpath, p.filename, p.ID, doGetImageIndexById(p.ID), False, False, True)
                                                End If

                                            Case "tags"

                                                ' Tag text may come back as HTML; the text of each
                                                ' span with class ezfptagsearch is joined with ", ".
                                                ' If no such span exists the value ends up empty,
                                                ' and if parsing throws, whatever was collected so
                                                ' far is kept.
                                                v = picturegrid_doGetTagInfo(p.fullpath, p.filename, p.ID, doGetImageIndexById(p.ID), 1, False, True)

                                                If v.Contains("<span") Then

                                                    Try
                                                        Dim doc = New HtmlAgilityPack.HtmlDocument()
                                                        Dim xPath As String = "//span[@class='ezfptagsearch']"
                                                        doc.LoadHtml("<html><body>" & v & "</body></html>")

                                                        v = ""

                                                        If Not IsNothing(doc.DocumentNode.SelectSingleNode(xPath)) Then
                                                            For Each anchor As HtmlAgilityPack.HtmlNode In doc.DocumentNode.SelectNodes(xPath)
                                                                If v.Trim.Length > 0 Then
                                                                    v &= ", "
                                                                End If
                                                                v &= anchor.InnerText
                                                            Next
                                                        End If

                                                    Catch ex As Exception

                                                    End Try

                                                End If

                                            Case "rating"

                                                v = getImageCSVValue(p.rating)

                                                ' A missing rating counts as 0. getMediaRating
                                                ' yields whole stars and a half-star flag, so three
                                                ' stars plus a half export as 3.5, or 3,5 where the
                                                ' culture's decimal separator is a comma. If
                                                ' conversion fails, the raw value is exported.
                                                If v.Trim.Length = 0 Then
                                                    v = "0"
                                                End If

                                                Try
                                                    Dim mediaRate As mediaRating = getMediaRating(CInt(v))
                                                    v = mediaRate.fullstars & (If(mediaRate.halfstar, My.Application.Culture.NumberFormat.NumberDecimalSeparator & "5", ""))
                                                Catch ex As Exception

                                                End Try


                                            Case "itemnum"
                                                ' Item numbers are the 1-based position among
                                                ' exported rows, not a stored field.
                                                v = g.ToString
                                            Case "filesize"
                                                v = getImageCSVValue(p.filesize)
                                            Case "filename"
                                                v = getImageCSVValue(p.filename)
                                            Case "fullpath"
                                                v = getImageCSVValue(p.fullpath)
                                            Case "filedate"
                                                v = getImageCSVValue(p.filedate)
                                            Case "dimensions"
                                                ' Width and height combine into text such as 1920w x
                                                ' 1080h.
                                                v = getImageCSVValue(p.width) & "w x " & getImageCSVValue(p.height) & "h"
                                            Case "category"

                                                ' The category name comes from the folder cache
                                                ' lookup by categoryid, falling back to the category
                                                ' text stored on the record.
                                                If gEZFP_MediaFolderCache.g_imageCategoryLookup.ContainsKey(p.categoryid) Then
                                                    v = gEZFP_MediaFolderCache.g_imageCategoryLookup(p.categoryid).category
                                                Else
                                                    v = getImageCSVValue(p.category)
                                                End If

                                            Case "type"

                                                ' The file type is the extension without its dot, so
                                                ' photo.JPG exports as JPG.
                                                v = Path.GetExtension(p.filename).Replace(".", "")

                                        End Select


                                        sb.Append("""" & Replace(v, """", """""") & """")

                                End Select

                            Next

                            QuickWriteFile(.FileName, sb.ToString(), True, False)
                            sb.Clear()
                        Next

                        sb = Nothing

                        displayStatus("", False, -1, False)
                        showCursor(wcNormal)

                        doShowEZFPInfoMessage("CSV file '" & splitFileAndPath(.FileName, False) & "' has been created", WebBrowser2, False, "", False, False)
                    End If

                End With

            Catch ex As Exception

                ' Any failure aborts the export with a message; rows written before the failure
                ' remain in the file.
                frmEZFPMessageBox.showEZFPMsgBox("The CSV file could not be created: " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)

            End Try

            ' Status and cursor are reset here as well so they recover after a failure or a
            ' cancelled dialog.
            displayStatus("", False, -1, False)
            showCursor(wcNormal)

            g_bypassKeyboardShortcuts = False

        End If

    End Sub

#End Region

End Class
