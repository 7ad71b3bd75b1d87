' Fills and shows the media info dialog for a picture category, a picture folder or a single
' picture. It also plays videos from the video grid, switches video view options and builds SQL
' LIKE conditions for keyword search. showPictureInfoDialog works out what the index points to,
' clears the dialog's fields, then fills them for one of three modes, calling
' determineImageFolderThumbnail to find or create a folder thumbnail. doPlayVideo picks a grid row
' whose file exists and plays it, rebuilding the video page when that row is not on it.
' handleVidOptionSelect and switchToAllMovies share the bypassRebuildVidPage flag, and
' doParseJoinQuery uses formatSearchTerm and the caller's wildcard flag to turn g_ezfpSearchParams
' into one bracketed condition.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.IO
Imports Ionic.Zip
Imports System.Drawing.Text
Imports System.Text
Imports System.Web
Imports HtmlAgilityPack
Imports MyMediaViewer.frmMain
Imports MyMediaViewer.Data
Imports MyMediaViewer.Common
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Newtonsoft.Json

#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' When True, handleVidOptionSelect still records the chosen option but skips the status
    ''' message and the recordset and page rebuild; switchToAllMovies sets it only while it checks
    ''' optVidOptions1.
    ''' </summary>
    Public bypassRebuildVidPage As Boolean

#Region "MAIN FUNCTIONS FOLDER ROUTINES"
    ''' <summary>
    ''' Resolves the image shown for a picture folder into imgThumb. thumb is both input and output:
    ''' a non-empty value skips the lookup. Creation is attempted only when bCreateThumbnail is set,
    ''' images are allowed and the folder exists on disk. alreadyexists is written only on that
    ''' creation path.
    ''' </summary>
    Public Sub determineImageFolderThumbnail(ByRef thumb As String, ByRef imgThumb As String, ByRef hasDefaultFolderthumb As Boolean, ByVal result As String, ByVal category As String, ByVal bNoImages As Boolean, ByVal ln As String, ByVal bCreateThumbnail As Boolean, ByVal settingsDefaultFolderThumb As String, Optional ByVal bypassDisplayUpdate As Boolean = False, Optional ByRef alreadyexists As Boolean = False)
        ' Removes the root and multi-folder markers so the rest is a plain folder path, then
        ' passes it through addSlash so thumbnail names can be appended directly.
        result = addSlash(result.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))

        ' Favorites, quick access and a blank category carry no real picture category, so the
        ' category is taken from the folder path instead.
        If category.Equals(EZFP_FAVORITE_FOLDERS) Or category.Equals(EZFP_QUICKACCESS_FOLDERS) Or category.Trim.Length = 0 Then
            category = doGetCategoryFromMediaPath(result, mediaTypes.picture)
        End If
        If thumb = "" And Not bNoImages Then
            ' Looks up the cached thumbnail name under the key "folder_thumb_" plus ln. Callers
            ' pass a stripped folder name as ln.
            thumb = getCategoryFolderThumbnail("folder_thumb_" & ln, False)
            If thumb = "" And bCreateThumbnail Then
                If Directory.Exists(result) Then
                    alreadyexists = False

                    ' After the thumbnail is generated for this folder, the same key is read
                    ' again, this time with True as the second argument, to pick up the new name.
                    doCreateImageFolderThumb(1, result, category, result, False, bypassDisplayUpdate)
                    thumb = getCategoryFolderThumbnail("folder_thumb_" & ln, True)

                End If

            End If
        End If

        ' An empty thumb means no thumbnail was found or made, so both branches fall back to the
        ' bundled empty-folder image. Otherwise the name is resolved inside the folder itself when
        ' hasDefaultFolderthumb is set, and inside the shared image thumbnail folder when it is
        ' not.
        If hasDefaultFolderthumb Then
            If thumb = "" Then
                imgThumb = LocalAppDataFolder & "\graphics\empty-folder.png"
            Else
                imgThumb = result & thumb
            End If
        Else
            If thumb = "" Then
                imgThumb = LocalAppDataFolder & "\graphics\empty-folder.png"
            Else
                imgThumb = ezfpImageThumbFolder & thumb
            End If

        End If
    End Sub
    ''' <summary>
    ''' Index last passed to showPictureInfoDialog; -1 until the dialog has been shown once.
    ''' </summary>
    Private currentPicidx As Integer = -1
    ''' <summary>
    ''' Opens the info dialog for idx, read according to typ: 0 is a category, 1 is a folder, 2 is a
    ''' row of tblPictures. typ defaults to iImagePage when _typ is -1. selectTab, when not -1,
    ''' switches the dialog to that details tab at the end.
    ''' </summary>
    Public Sub showPictureInfoDialog(ByVal idx As Integer, Optional ByVal _typ As Integer = -1, Optional ByVal selectTab As Integer = -1)

        Dim _currentPicture As String = ""
        Dim currentPictureThumbnail As String = ""
        Dim currentPictureCategory As String = ""
        Dim typ As Integer = iImagePage

        Dim pictureDetails As MediaInfoDetails = New MediaInfoDetails(mediaTypes.picture)


        If _typ > -1 Then
            typ = _typ
        End If
        ' The keyword list is shared with loadAssignedKeywords and is refilled for every item
        ' shown, so entries from the previous item must not remain.
        g_pictureInfoKeywords.Clear()

        frmMediaInfo.currentMainID = -1 'we don't want to highlight on page
        frmMediaInfo.doToggleFileLevelNotification(False)


        Select Case typ
            Case 0
                ' Category indexes arrive one-based while the category lookup is zero-based, so
                ' idx 3 reads category position 2.
                Dim categoryName As String = getMediaFolderCategoryByIdx(idx - 1, mediaTypes.picture) 'note idx must be adjusted by minus 1
                Dim categoryid As Integer = getCategoryIdByName(categoryName, mediaTypes.picture)
                _currentPicture = EZFP_CONTENT_CATEGORY & categoryName
                currentPictureCategory = EZFP_CATEGORY & stripCharacters(categoryName)
                ' Category thumbnails are keyed by database ID and category ID. When no name is
                ' found, the no-image graphic is used instead of a path into the thumbnail folder.
                currentPictureThumbnail = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & categoryid, False)
                If currentPictureThumbnail = "" Then
                    currentPictureThumbnail = LocalAppDataFolder & "\graphics\noimage.jpg"
                Else
                    currentPictureThumbnail = ezfpImageThumbFolder & currentPictureThumbnail
                End If
                frmMediaInfo.doToggleDetailTag(True)
                frmMediaInfo.doToggleFileLevelNotification(True)

            Case 1
                Dim folderPath As String = l_pictureFolderInfo.totalFolders(idx)
                Dim multiFolder As Boolean = False
                Dim folderName As String = ""
                Dim key As String = ""

                ' Fills multiFolder, folderName and key from the raw folder entry. Only key is
                ' used afterward, to find the folder in g_imgFolderCount.
                determineFolderParams(folderPath, multiFolder, folderName, key)

                ' An unknown key ends the method here, before the status text and dialog fields
                ' are touched, though the file-level notification was already turned off above.
                If g_imgFolderCount.ContainsKey(key) Then
                    folderPath = g_imgFolderCount(key).path
                    If g_imgFolderCount(key).isMultiFolder Then
                        _currentPicture = EZFP_CONTENT_MULTIPLEFOLDERS & folderPath
                    Else
                        _currentPicture = EZFP_CONTENT_FOLDER & folderPath
                    End If
                    currentPictureCategory = key
                    Dim foldername_stripped As String = stripCharacters(folderPath)
                    ' determine image thumbnail
                    Dim hasDefaultFolderThumb As Boolean = False
                    Dim folderthumb As String = ""

                    ' hasDefaultFolderThumb is False here, so any thumbnail found or created
                    ' resolves inside ezfpImageThumbFolder. The result arrives in folderthumb,
                    ' while currentPictureThumbnail only carries the bare name through.
                    determineImageFolderThumbnail(currentPictureThumbnail, folderthumb, hasDefaultFolderThumb,
                                                  folderPath, "", False, foldername_stripped, True, EZFP_FOLDER_THUMB, False, False)
                    currentPictureThumbnail = folderthumb
                    frmMediaInfo.doToggleDetailTag(True)

                    frmMediaInfo.doToggleFileLevelNotification(True)
                Else
                    Exit Sub


                End If

            Case 2
                Dim pictID As String

                ' The recordset position is handed to the dialog before anything else, so the
                ' dialog knows which tblPictures row it is showing.
                frmMediaInfo.currentPictureRecordsetPosition = idx
                _currentPicture = tblPictures(idx).fullpath & tblPictures(idx).filename
                pictID = tblPictures(idx).ID
                currentPictureThumbnail = tblPictures(idx).thumbname
                ' The stored thumbnail path is checked on disk, and the no-image graphic is shown
                ' if the file is gone.
                If Not File.Exists(currentPictureThumbnail) Then
                    currentPictureThumbnail = LocalAppDataFolder & "\graphics\noimage.jpg"
                End If
                frmMediaInfo.doToggleDetailTag(False)

        End Select
        '==============================================================
        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
        ' From here the dialog is reset to a blank state, so fields from the previously shown item
        ' or mode never carry over into this one.
        currentPicidx = idx
        frmMediaInfo.currentContentIdx = idx
        frmMediaInfo.imgThumb.Tag = ""
        frmMediaInfo.imgThumb.Visible = True 'bypass
        frmMediaInfo.txtMultipleFileSelection.Visible = False
        frmMediaInfo.currentContentInfo = ""


        doShowMediaTagCategories(frmMediaInfo.wbTagCategories)
        frmMediaInfo.txtMediaDetails.ShortcutsEnabled = True
        frmMediaInfo.txtDescription.Enabled = False
        frmMediaInfo.txtDescription.Text = ""
        frmMediaInfo.txtDescription.Tag = ""


        ' The -1 index with True clears the art pages cached for the previous item.
        frmMediaInfo.doInitMediaArtPage(-1, True) 'clear any cached arts
        frmMediaInfo.doCancelCastPage()
        frmMediaInfo.txtFilename.Enabled = False
        frmMediaInfo.txtFilename.Text = ""


        frmMediaInfo.txtTitle.Enabled = False
        frmMediaInfo.txtTitle.Text = ""
        frmMediaInfo.txtTitle.Tag = ""
        frmMediaInfo.bMultipleMediaSelected = False
        frmMediaInfo.Text = "Image Details"

        ' Copies the resolved content string into the shared field. The later content-type test
        ' and the full-screen refresh read its prefix.
        currentPicture = _currentPicture

        If Not IsNothing(frmMediaInfo.imgThumb.Image) Then
            frmMediaInfo.imgThumb.Image = Nothing
        End If

        Select Case typ
            Case 0, 1 'category or folder
                frmMediaInfo.ToggleVideoImageSingleFilePanels(False, False, True)
                frmMediaInfo.currentContentInfo = _currentPicture
                frmMediaInfo.currentContentID = ""
                frmMediaInfo.toggleButtons(True, True, True, False, False, False)


                ' The content prefix set in the first Select decides the dialog's content type.
                ' For example, a string built with EZFP_CONTENT_MULTIPLEFOLDERS becomes
                ' multifolder.
                If currentPicture.StartsWith(EZFP_CONTENT_FOLDER) Then
                    frmMediaInfo.currentContentType = mediaTypes.imagefolder
                ElseIf currentPicture.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                    frmMediaInfo.currentContentType = mediaTypes.multifolder
                ElseIf currentPicture.StartsWith(EZFP_CONTENT_CATEGORY) Then
                    frmMediaInfo.currentContentType = mediaTypes.category
                End If


                frmMediaInfo.doBuildInfoPage(frmMediaInfo.currentContentInfo, False, False, currentPictureCategory, False, pictureDetails)


                frmMediaInfo.txtDescription.Text = getMediaDescription(frmMediaInfo.currentContentType, frmMediaInfo.currentContentInfo, frmMediaInfo.currentContentID, True)
                frmMediaInfo.txtDescription.Enabled = True

                frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, currentPictureThumbnail, False, False, False, pictureDetails, False, False)

                ' For categories and folders the detail page reads media info from the thumbnail
                ' file, since no single media file stands behind them.
                frmMediaInfo.doBuildMediaDetailPage(getMediaInfo(currentPictureThumbnail, MediaInfoNET.StreamKind.General, "", 0))


                frmMediaInfo.Text = _currentPicture


            Case 2
                ' With more than one selected image the dialog switches to batch mode: the
                ' thumbnail is hidden and edits are meant for every selected picture.
                If getSelectedImages_Count() > 1 Then
                    'multiple selected
                    frmMediaInfo.ToggleVideoImageSingleFilePanels(False, True, False)
                    frmMediaInfo.imgThumb.Visible = False
                    frmMediaInfo.toggleButtons(True, False, False, False, True, False)

                    frmMediaInfo.bMultipleMediaSelected = True
                    frmMediaInfo.doBuildInfoPage(0, False, True, "", False, pictureDetails)

                    frmMediaInfo.currentContentInfo = ""
                    frmMediaInfo.currentContentID = ""
                    frmMediaInfo.currentContentType = mediaTypes.multipleselection

                    frmMediaInfo.Text = "Multiple selected"


                    pictureDetails.header = getSelectedImages_Count() & " images selected, updates will be applied to all."
                    loadAssignedKeywords("", g_pictureInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, mediaTypes.multipleselection, True, False, "", False)


                    ' After the keywords are loaded for the multiple selection, the
                    ' assigned-keywords element is emptied, so no single picture's keywords are
                    ' shown as if they belonged to all of them.
                    execJSScript(frmMediaInfo.wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = ''")


                    frmMediaInfo.txtMediaDetails.Text = ""
                    pictureDetails.multiHTML = New StringBuilder
                    Dim rowIdx As Integer = 0
                    ' Builds one div per selected picture, holding its full path, and alternates
                    ' the evenrow class. Rows 0, 2 and 4 get it, rows 1 and 3 do not.
                    For Each p As pictures In tblPictures.FindAll(Function(t As pictures) t.selected)

                        pictureDetails.multiHTML.Append("<div class=""multi-file" & If(rowIdx Mod 2 = 0, " evenrow", "") & """>" & p.fullpath & p.filename & "</div>")
                        rowIdx = rowIdx + 1
                    Next


                    frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, "",
                                                          False, True, True, pictureDetails, False, False)

                Else

                    frmMediaInfo.ToggleVideoImageSingleFilePanels(True, False, False)

                    frmMediaInfo.currentContentInfo = currentPicture
                    ' The picture ID is looked up from the path and file name split out of
                    ' currentPicture, not taken from the tblPictures row.
                    frmMediaInfo.currentContentID = getPictureIDByName(splitFileAndPath(currentPicture, True), splitFileAndPath(currentPicture, False))

                    frmMediaInfo.currentContentType = mediaTypes.picture


                    ' The thumbnail's Tag keeps the full picture path; the full-screen refresh
                    ' near the end reads it from there.
                    frmMediaInfo.imgThumb.Tag = currentPicture
                    frmMediaInfo.doBuildInfoPage(frmMediaInfo.currentContentInfo, False, False, "", False, pictureDetails)
                    ' If the shown picture is not part of the current selection, it is selected in
                    ' the list and highlighted on the page, so the list and the dialog stay in
                    ' step.
                    If Not getSelectedImages_ContainsID(frmMediaInfo.currentContentID) Then
                        selectPictureInList("", "", frmMediaInfo.currentContentID, -1)
                        doHighlightMediaOnPage(frmMediaInfo.currentContentID, True, False)
                    End If
                    frmMediaInfo.toggleButtons(False, False, False, False, False, False)
                    ' Loads the image through a stream into the dialog's picture box.
                    picboximagefromstream(currentPicture, frmMediaInfo.imgThumb.Image)
                    frmMediaInfo.txtDescription.Text = getMediaDescription(frmMediaInfo.currentContentType, frmMediaInfo.currentContentInfo, frmMediaInfo.currentContentID, True)
                    frmMediaInfo.txtDescription.Enabled = True

                    frmMediaInfo.doBuildMediaDetailPage(getMediaInfo(currentPicture, MediaInfoNET.StreamKind.General, "", 0))

                    frmMediaInfo.getMediaInfoTitle(frmMediaInfo.currentContentID, frmMediaInfo.currentContentInfo)


                    frmMediaInfo.txtTitle.Enabled = True
                    frmMediaInfo.txtFilename.Enabled = True
                    frmMediaInfo.txtFilename.Text = Path.GetFileName(frmMediaInfo.currentContentInfo)


                    frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, currentPicture,
                                                          True, False, True, pictureDetails, False, False)

                    frmMediaInfo.Text = currentPicture


                End If
        End Select


        ' Keywords, the details caret position, image resizing and the tooltip apply only to one
        ' category, folder or picture. Batch mode already loaded its keywords above.
        If Not frmMediaInfo.bMultipleMediaSelected Then

            '=====build keywords==========
            loadAssignedKeywords(currentPicture, g_pictureInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, frmMediaInfo.currentContentType, False, False, CStr(frmMediaInfo.currentContentID), False)
            '=============================
            frmMediaInfo.txtMediaDetails.SelectionLength = 0
            frmMediaInfo.txtMediaDetails.SelectionStart = 0
            frmMediaInfo.resizeMyImage()

            frmMediaInfo.ToolTip1.SetToolTip(frmMediaInfo.imgThumb, "Click to view fullscreen")

        End If
        frmMediaInfo.doToggleEditableFields()

        If selectTab > -1 Then
            frmMediaInfo.doToggleDetailsInfo(selectTab)
        End If


        displayStatus("", False, -1, False)
        ' A hidden dialog is shown as owned by this form. A visible one either refreshes the
        ' full-screen viewer, when that is open and the item is a picture, or is brought to the
        ' front.
        If Not frmMediaInfo.Visible Then
            frmMediaInfo.Show(Me)
            frmMediaInfo.Focus()
            frmMediaInfo.BringToFront()
        Else

            If frmMaxPic.Visible Then
                'we ned to change img src
                If Not (currentPicture.StartsWith(EZFP_CONTENT_CATEGORY) Or currentPicture.StartsWith(EZFP_CONTENT_FOLDER) Or currentPicture.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS)) Then 'picture only
                    doShowMaxMediaThumbnail(frmMediaInfo.imgThumb.Tag, frmMediaInfo.currentContentID, True, False)
                End If
            Else
                frmMediaInfo.Focus()
                frmMediaInfo.BringToFront()
            End If
        End If
        ' A minimized dialog is restored, since showing or focusing it alone leaves it minimized.
        If frmMediaInfo.WindowState = FormWindowState.Minimized Then
            frmMediaInfo.WindowState = FormWindowState.Normal
        End If
        frmMediaInfo.doResizeMe()


        DoEvents(False)

    End Sub
#End Region
#Region "VIDEO GRID PLAY VIDEO"
    ''' <summary>
    ''' Plays a grid video: a random row when brandom is set, the row idx when idx is not -1 (idx
    ''' wins if both are given), or the row already selected. bnoplay and bypassrebuild are passed
    ''' on to Playit, and bypassrebuild also skips the page check.
    ''' </summary>
    Public Sub doPlayVideo(Optional ByVal brandom As Boolean = False, Optional ByVal bnoplay As Boolean = False, Optional ByVal idx As Integer = -1, Optional ByVal bypassrebuild As Boolean = False)
        Try

            If g_videoGridTotalItems <= 0 Then Exit Sub

            ' Suppresses the list selection handler while rows are cleared and selected in code;
            ' the flag is reset after Playit.
            bBypassListSelectionEvent = True

            Dim ID As String
            Dim iPage As Integer
            Dim _i As Integer
            Dim bIsValidVideo As Boolean = False
            Dim loopcount As Integer = 0

            ' Tries rows until one whose file exists on disk is found. With no random or explicit
            ' index, _i stays -1 and the loop ends at once, keeping the current selection.
            While Not bIsValidVideo

                _i = -1
                loopcount += 1
                If brandom Then
                    _i = ezfpRandomVideo.getRandomVideoIndex(g_videoGridTotalItems)
                End If

                If idx > -1 Then
                    _i = idx
                End If
                If _i > -1 Then

                    videogrid_doClearSelectedRows()

                    ' An index equal to the item count is one past the last row and wraps to row
                    ' 0. With 8 items, index 8 becomes 0.
                    If _i = g_videoGridTotalItems Then 'if last index then we need to reset back to 0 because we increased index to rowcount (maybe caused by processing video at last index)
                        _i = 0
                    End If

                    If File.Exists(videogrid_getRowDataByIndex(_i, "fullpath") & videogrid_getRowDataByIndex(_i, "filename")) Then
                        bIsValidVideo = True
                        videogrid_doSelectRowByIndex(_i, True, False)
                    End If


                Else
                    bIsValidVideo = True
                End If
                'avoid infinite loop
                If loopcount >= g_videoGridTotalItems Then
                    Exit While
                End If

            End While

            iPage = getTotalVidThumbsPerPage()


            If videogrid_getSelectedGridRowsCount() > 0 Then
                Dim fieldname As New videoSelectedParams
                ' Uses the first selected entry as the video to play.
                fieldname = g_videoSelectedParams.Values(0)

                Try
                    If Not bypassrebuild Then
                        ' Asks the page script whether the video's element is on the current page.
                        ' If it is, the video is only highlighted; if not, the page holding it is
                        ' generated first.
                        Dim resp = WebBrowser1.Document.InvokeScript("eval", New Object() {addExecScriptErrorHandling("doesEZFPVideoExist(" & fieldname.ID & ");")})

                        If resp = 1 Then
                            highlightVideoOnPage(fieldname.idx, CInt(fieldname.ID))

                        Else
                            ' Turns the first selected key into a one-based page number. With 10
                            ' per page, key 25 gives 2.5 minus CInt 2 = 0.5, not below 0, so page
                            ' 2 + 1 = 3; key 19 gives 1.9 minus 2, below 0, so page 2; key 0 gives
                            ' page 1.
                            doGenerateVideoPage("All", CInt(IIf(g_videoSelectedParams.Keys(0) / iPage - CInt(g_videoSelectedParams.Keys(0) / iPage) < 0, CInt(g_videoSelectedParams.Keys(0) / iPage), CInt(g_videoSelectedParams.Keys(0) / iPage) + 1)), "", False, False, IIf(videogrid_getSelectedGridRowsCount() > 0, fieldname.fullpath & fieldname.filename, ""), 0, False)
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Playback goes ahead even if the page check above threw, because that inner Catch
                ' swallows the error.
                Playit(fieldname.ID, fieldname.fullpath & fieldname.filename, False, bypassrebuild, False, bnoplay, False, -1, -1, False)

            End If

            bBypassListSelectionEvent = False

        Catch ex As Exception
        End Try
    End Sub


#End Region

#Region "VIdOptions"
    ''' <summary>
    ''' Handles a video view radio button. Its option number is read from the name suffix, so
    ''' optVidOptions4 gives 4, and is stored in g_VideoOptionKey even when the rebuild is bypassed.
    ''' </summary>
    Private Sub handleVidOptionSelect(ByRef opt As RadioButton, Optional ByVal staysamepage As Boolean = False)
        ' While configuration is being applied in code, option changes are ignored completely.
        If bypassUpdateConfig Then Exit Sub
        If opt.Checked Then
            Dim idx As Integer = Replace(opt.Name, "optVidOptions", "")


            g_VideoOptionKey = idx

            Select Case idx
                ' Option 7 only records the key and returns without any rebuild.
                Case 7
                    Exit Sub
                Case 1
                    ' Page mode 3 is dropped back to 2 when all videos are chosen, the same step
                    ' switchToAllMovies takes.
                    If iVideoPage = 3 Then
                        iVideoPage = 2
                    End If
                    If Not bypassRebuildVidPage Then
                        displayStatus("Loading all videos...", False, -1, False)
                    End If

                Case 2
                    doClearNavigationVideoDataCache(False)
                    bViewingVideoFavorites = True
                    If Not bypassRebuildVidPage Then
                        displayStatus("Loading favorite videos...", False, -1, False)
                    End If

                Case 3

                    doClearNavigationVideoDataCache(False)
                    If Not bypassRebuildVidPage Then
                        displayStatus("Loading recently watched videos...", False, -1, False)
                    End If
                Case 4

                    doClearNavigationVideoDataCache(False)
                    If Not bypassRebuildVidPage Then
                        displayStatus("Loading most viewed videos...", False, -1, False)
                    End If
                Case 5

                    doClearNavigationVideoDataCache(False)
                    If Not bypassRebuildVidPage Then
                        displayStatus("Loading...", False, -1, False)
                    End If
                ' Categories build their own page through the category event and return here,
                ' skipping the video recordset refresh below even when bypassRebuildVidPage is
                ' False.
                Case 6 'categories
                    clearSearchFilters(True, False, False, False, False, False)
                    doClearNavigationVideoDataCache(False)
                    displayStatus("Loading video categories...", False, -1, False)
                    doRaiseVideoCategoryPageEvent(False)
                    Exit Sub

            End Select
            If Not bypassRebuildVidPage Then
                ' Reloads the video recordset and redraws the page. staysamepage is passed twice
                ' so the current page is kept when the caller asks.
                refreshVideoRecordset(False, True)
                remakeVideoPage(staysamepage, staysamepage)
                displayStatus("", False, -1, False)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Changes the selection to all videos without rebuilding. If checking optVidOptions1 runs
    ''' handleVidOptionSelect, the flag makes it only record the option.
    ''' </summary>
    Private Sub switchToAllMovies()
        bypassRebuildVidPage = True
        If iVideoPage = 3 Then
            iVideoPage = 2
        End If


        optVidOptions1.Checked = True
        bypassRebuildVidPage = False
    End Sub
#End Region


#Region "VIDEO SEARCH JOIN"
    ''' <summary>
    ''' Turns a user term into a LIKE pattern, with * becoming %. "cat" becomes %cat%, "cat*"
    ''' becomes cat% (prefix match), "*cat*" becomes %cat%, and "c*t" becomes %c%t%.
    ''' </summary>
    Private Function formatSearchTerm(ByVal search As String) As String
        If InStr(search, "*") > 0 Then
            If search.StartsWith("*") And Not search.EndsWith("*") Then
                search = search.Replace("*", "%") & ".%"
            Else
                If search.StartsWith("*") Or search.EndsWith("*") Then
                    search = search.Replace("*", "%")
                Else
                    search = "%" & search.Replace("*", "%") & "%"
                End If
            End If

        Else
            search = "%" & search & "%"
        End If
        ' Doubles single quotes so the pattern stays inside its SQL string literal; "o'neil"
        ' becomes %o''neil%.
        search = search.Replace("'", "''")
        Return search
    End Function
    ''' <summary>
    ''' Builds a bracketed condition on tablefield from every search parameter, stores it in
    ''' videoSearchSQL and appends it to inKeywordSearchJoin. bHasWildcards decides whether the
    ''' terms are joined with AND or with OR.
    ''' </summary>
    Private Sub doParseJoinQuery(ByRef inKeywordSearchJoin As String, ByRef keywordSearchNOTJoin As String, ByRef bHasWildcards As Boolean, ByVal tablefield As String)


        Dim keywordSearchJoin As String = ""
        Dim search As String


        keywordSearchJoin = keywordSearchJoin & " ("

        For Each str As String In g_ezfpSearchParams.Values
            'any keyword remaining at this point without brackets its an
            If str.Contains(EZFP_EXACT_TAG) Then
                Dim kw As String = str.Replace(EZFP_EXACT_TAG, "")
                keywordSearchJoin = keywordSearchJoin & " (" & tablefield & " LIKE '%" & kw.Replace("'", "''") & "%' OR"
                keywordSearchJoin = keywordSearchJoin & " " & tablefield & " LIKE '" & kw.Replace("'", "''") & "%' OR"
                keywordSearchJoin = keywordSearchJoin & " " & tablefield & " LIKE '%" & kw.Replace("'", "''") & "') "
                keywordSearchJoin = keywordSearchJoin & If(bHasWildcards, "AND", "OR")
            Else
                search = formatSearchTerm(str)
                keywordSearchJoin = keywordSearchJoin & " " & tablefield & " LIKE '" & search & "' "
                keywordSearchJoin = keywordSearchJoin & If(bHasWildcards, "AND", "OR")
            End If
        Next

        ' Each term leaves a trailing AND or OR, and this cuts from the last space. " ( k LIKE
        ' '%cat%' OR k LIKE '%dog%' OR" becomes " ( k LIKE '%cat%' OR k LIKE '%dog%'".
        If keywordSearchJoin.EndsWith(" AND") Or keywordSearchJoin.EndsWith(" OR") Then
            keywordSearchJoin = keywordSearchJoin.Substring(0, keywordSearchJoin.LastIndexOf(" "))

        End If

        If keywordSearchNOTJoin.Trim.Length > 0 Then
            ' Exclusion conditions are written with the {EZFPCOLUMNPARAM} placeholder, which
            ' becomes the column here, so one NOT clause can serve any column.
            keywordSearchJoin = keywordSearchJoin & " AND " & keywordSearchNOTJoin.Replace("{EZFPCOLUMNPARAM}", tablefield)
        End If

        keywordSearchJoin = keywordSearchJoin & ")"
        videoSearchSQL = keywordSearchJoin

        inKeywordSearchJoin = inKeywordSearchJoin & keywordSearchJoin


    End Sub
    ''' <summary>
    ''' True as soon as any search parameter, with its exact and exclude tags removed, contains % or
    ''' *; otherwise False, which is also the result when there are no parameters.
    ''' </summary>
    Private Function doesKeywordSearchHaveWildCards() As Boolean
        For Each str As String In g_ezfpSearchParams.Values
            str = str.Replace(EZFP_EXACT_TAG, "")
            str = str.Replace(EZFP_EXCLUDE_TAG, "")
            If str.Contains("%") Or str.Contains("*") Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

End Class
