' Fills the shared frmMediaInfo dialog for one piece of content and then shows it. The kind of
' content is chosen by typ: 0 is a category, 1 a video folder, 2 a clip, and any other value a
' file path, a folder node or the current multi-row grid selection. A first Select works out the
' content path, the tree-node name and the thumbnail, and can exit early. A second Select resets
' the dialog and fills its fields, info pages, keywords, cast page and media-art page, setting
' frmMediaInfo's currentContentInfo, currentContentID, currentContentType and currentMainID as it
' goes. determineFolderParams builds the g_vidFolderCount key for a folder entry, and
' determineVideoFolderThumbnail finds or creates a folder thumbnail.
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Data.SqlServerCe
Imports WMPLib
Imports AxWMPLib
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Set to True only while highlightMovieInListAndPage runs in the single-file branch, and reset
    ''' to False straight after that call returns.
    ''' </summary>
    Dim bRefreshingInfo As Boolean

    ''' <summary>
    ''' idx is read differently for each typ: as a category position for 0, an index into
    ''' l_videoFolderInfo.totalFolders for 1, and an index into g_ezfpVideoObject for 2 when no
    ''' explicit clip is given. bypassshow fills the dialog without showing it, and bypasstitle
    ''' skips the title and TMDb lookups.
    ''' </summary>
    Public Sub showMovieInfoDialog(sFile As String, Optional forceSingle As Boolean = False, Optional bypassshow As Boolean = False,
                        Optional bypasstitle As Boolean = False, Optional isFolderNode As Boolean = False,
                        Optional idx As Integer = -1, Optional typ As Integer = -1,
                        Optional videoID As Integer = -1, Optional clipID As Integer = -1, Optional clipName As String = "", Optional selectTab As Integer = -1, Optional autoEditMode As Boolean = False)

        Dim sPath As String = ""
        Dim filename As String
        Dim filepath As String
        Dim thumb As String = ""
        Dim tviName As String = ""
        Dim infObj As New MediaInfoDetails(mediaTypes.movie)
        ' currentMainID starts at -1 on every call, and only the clip branch sets a parent video
        ' id. File-level notification starts off and is switched back on only for categories and
        ' folders.
        frmMediaInfo.currentMainID = -1
        frmMediaInfo.doToggleFileLevelNotification(False)
        Select Case typ
            Case 0
                ' idx is lowered by one before the category lookup, so typ 0 callers pass a
                ' position one higher than the value getMediaFolderCategoryByIdx receives.
                Dim cat = getMediaFolderCategoryByIdx(idx - 1, 0)
                Dim cID = getCategoryIdByName(cat, 0)
                sPath = EZFP_CONTENT_CATEGORY & cat
                tviName = EZFP_CATEGORY & stripCharacters(cat)
                ' The thumbnail key joins ezfpDBID and the category id. An empty result falls back
                ' to noimage.jpg, and any other result is a name inside ezfpImageThumbFolder.
                thumb = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & cID, False)

                If thumb = "" Then
                    thumb = LocalAppDataFolder & "\graphics\noimage.jpg"
                Else
                    thumb = ezfpImageThumbFolder & thumb
                End If

                frmMediaInfo.doToggleDetailTag(True)
                frmMediaInfo.doToggleFileLevelNotification(True)

            Case 1
                ' The raw folder entry may carry the EZFP_ROOT_FOLDER marker, which
                ' determineFolderParams removes before building the lookup key.
                Dim result As String = l_videoFolderInfo.totalFolders(idx)
                Dim isrootfolder As Boolean = False
                Dim folderid As String = ""
                Dim fcntid As String = ""

                determineFolderParams(result, isrootfolder, folderid, fcntid)

                ' An unknown key leaves the method before the wait status is shown, so the dialog
                ' keeps its previous contents apart from the resets made above.
                If g_vidFolderCount.ContainsKey(fcntid) Then
                    result = g_vidFolderCount(fcntid).path
                    If g_vidFolderCount(fcntid).isMultiFolder Then
                        sPath = EZFP_CONTENT_MULTIPLEFOLDERS & result
                    Else
                        sPath = EZFP_CONTENT_FOLDER & result
                    End If

                    tviName = fcntid

                    Dim newfld As String = stripCharacters(result)
                    Dim alreadyexists As Boolean = False
                    Dim folderImg As String = LocalAppDataFolder & "\graphics\empty-folder.png"

                    ' thumb is still empty and the category is an empty string rather than
                    ' Nothing, so the helper runs its lookup and may create a thumbnail.
                    ' hasDefaultFolderthumb is False here, so the image path comes back under
                    ' ezfpImageThumbFolder or as empty-folder.png.
                    determineVideoFolderThumbnail(thumb, folderImg, alreadyexists, result, "", False, newfld, True, EZFP_FOLDER_THUMB, False, False)

                    thumb = folderImg

                    frmMediaInfo.doToggleDetailTag(True)
                Else
                    Exit Sub
                End If


                frmMediaInfo.doToggleFileLevelNotification(True)

            Case 2
                ' An explicit clipID with a non-empty clipName takes precedence. Otherwise the
                ' clip id, clip name and parent video id are read from g_ezfpVideoObject(idx).
                If clipID > -1 And clipName.Length > 0 Then
                    sPath = EZFP_CONTENT_CLIP & clipName
                    thumb = ezfpVideoClipFolder & clipID & ".jpg"
                    frmMediaInfo.currentContentID = clipID
                    frmMediaInfo.currentMainID = videoID
                Else
                    sPath = EZFP_CONTENT_CLIP & g_ezfpVideoObject(idx).clipname
                    thumb = ezfpVideoClipFolder & g_ezfpVideoObject(idx).clipid & ".jpg"
                    frmMediaInfo.currentContentID = g_ezfpVideoObject(idx).clipid
                    frmMediaInfo.currentMainID = g_ezfpVideoObject(idx).videoid
                End If
            Case Else
                ' Exits when sFile is Nothing, or when it is a non-blank non-folder path that
                ' doesMediaFileExist rejects. A blank sFile or a folder node carries on, so
                ' multi-selection calls can pass an empty path.
                If IsNothing(sFile) OrElse ((Not isFolderNode And sFile.Trim.Length > 0) AndAlso Not doesMediaFileExist(sFile, False, False)) Then
                    Exit Sub
                Else
                    frmMediaInfo.doToggleDetailTag(False)
                End If
        End Select
        ' The wait status is raised only after all early exits, so every path that reaches it also
        ' reaches the clearing call further down.
        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

        ' frmMediaInfo is reused across calls, so the title, filename and description are cleared
        ' and disabled here. Each branch below re-enables the fields that apply to it.
        frmMediaInfo.imgThumb.Tag = ""
        frmMediaInfo.imgThumb.Visible = True

        frmMediaInfo.txtMultipleFileSelection.Visible = False
        frmMediaInfo.doResizeMe()
        doShowMediaTagCategories(frmMediaInfo.wbTagCategories)
        frmMediaInfo.doResetMediaArtPage(False)
        frmMediaInfo.txtMediaDetails.ShortcutsEnabled = True
        frmMediaInfo.txtTitle.Enabled = False
        frmMediaInfo.txtFilename.Enabled = False
        frmMediaInfo.txtFilename.Text = ""
        frmMediaInfo.txtTitle.Text = ""
        frmMediaInfo.txtTitle.Tag = ""
        frmMediaInfo.bMultipleMediaSelected = False
        frmMediaInfo.txtDescription.Enabled = False
        frmMediaInfo.txtDescription.Text = ""
        frmMediaInfo.txtDescription.Tag = ""

        ' Cleared before any loadAssignedKeywords call refills it, so keywords from the previous
        ' item do not carry into the cast page.
        g_movieInfoKeywords.Clear()
        If Not IsNothing(frmMediaInfo.imgThumb.Image) Then
            frmMediaInfo.imgThumb.Image = Nothing
        End If

        Select Case typ
            Case 0 To 2
                ' The typ <> 2 flags separate categories and folders from clips when choosing
                ' panels and buttons.
                frmMediaInfo.ToggleVideoImageSingleFilePanels(False, False, CBool(typ <> 2))
                frmMediaInfo.toggleButtons(True, CBool(typ <> 2), False, False, False, CBool(typ = 2))

                frmMediaInfo.currentContentInfo = sPath
                ' The prefix set in the first Select decides the content type. For clips, the
                ' media-detail page is also built from the parent video file held in
                ' g_ezfpVideoObject(idx).
                If sPath.StartsWith(EZFP_CONTENT_FOLDER) Then
                    frmMediaInfo.currentContentType = mediaTypes.videofolder
                ElseIf sPath.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                    frmMediaInfo.currentContentType = mediaTypes.videomultifolder
                ElseIf sPath.StartsWith(EZFP_CONTENT_CATEGORY) Then
                    frmMediaInfo.currentContentType = mediaTypes.videocategory
                ElseIf sPath.StartsWith(EZFP_CONTENT_CLIP) Then
                    frmMediaInfo.currentContentType = mediaTypes.clips
                    frmMediaInfo.doBuildMediaDetailPage(getMediaInfo(g_ezfpVideoObject(idx).videoname, MediaInfoNET.StreamKind.General, "", 0))
                End If

                ' Categories and folders build the info page from the content path with the
                ' tree-node name. Clips pass the parent video id, then set the header by stripping
                ' the prefix, so EZFP_CONTENT_CLIP & "Intro" gives the header "Intro" before
                ' initMediaInfoMainDetails reads infObj.
                Select Case typ
                    Case 0, 1
                        frmMediaInfo.currentContentID = ""
                        frmMediaInfo.doBuildInfoPage(frmMediaInfo.currentContentInfo, False, False, tviName, False, infObj)
                    Case 2
                        g_mediaArtContentID = frmMediaInfo.currentContentID
                        frmMediaInfo.doBuildInfoPage(frmMediaInfo.currentMainID, False, False, "", False, infObj)
                        infObj.header = sPath.Replace(EZFP_CONTENT_CLIP, "").Trim
                End Select

                frmMediaInfo.imgThumb.Visible = True
                frmMediaInfo.txtDescription.Text = getMediaDescription(frmMediaInfo.currentContentType, frmMediaInfo.currentContentInfo, frmMediaInfo.currentContentID, True)
                frmMediaInfo.doInitMediaArtPage(-1, True)
                frmMediaInfo.doCancelCastPage()
                frmMediaInfo.txtDescription.Enabled = True

                ' typ = 2 is passed as a flag, so the main-details page is told whether it is
                ' showing a clip.
                frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, thumb, False, False, typ = 2, infObj, False, False)

                loadAssignedKeywords(frmMediaInfo.currentContentInfo, g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, frmMediaInfo.currentContentType, False, False, frmMediaInfo.currentContentID, False)
                ' Clips open the cast page in mode 1 with the keywords just loaded. Categories and
                ' folders use mode 0 with no keyword list.
                Select Case typ
                    Case 2
                        frmMediaInfo.doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                    Case Else
                        frmMediaInfo.doInitCastPage(0, "[NONE]", Nothing)
                End Select

                frmMediaInfo.Text = sPath
            Case Else
                ' A folder node is stored with addSlash applied, and that same string is used as
                ' the content key, window title, keyword source and detail text shown in an
                ' hh10small span.
                If isFolderNode Then
                    frmMediaInfo.ToggleVideoImageSingleFilePanels(False, False, False)
                    frmMediaInfo.toggleButtons(True, True, False, False, False, False)
                    sFile = addSlash(sFile)
                    frmMediaInfo.doBuildInfoPage(sFile, False, False, "", True, Nothing)
                    currentMovie = ""
                    frmMediaInfo.currentContentInfo = sFile
                    frmMediaInfo.currentContentID = ""
                    frmMediaInfo.currentContentType = mediaTypes.videofolder
                    frmMediaInfo.imgThumb.SizeMode = PictureBoxSizeMode.CenterImage
                    frmMediaInfo.imgThumb.Tag = ""
                    frmMediaInfo.imgThumb.BorderStyle = BorderStyle.None
                    frmMediaInfo.imgThumb.Visible = True
                    frmMediaInfo.Text = sFile

                    frmMediaInfo.txtDescription.Text = getMediaDescription(frmMediaInfo.currentContentType, frmMediaInfo.currentContentInfo, frmMediaInfo.currentContentID, True)
                    frmMediaInfo.doInitMediaArtPage(-1, True)
                    frmMediaInfo.doCancelCastPage()
                    frmMediaInfo.txtDescription.Enabled = True
                    loadAssignedKeywords(sFile, g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, frmMediaInfo.currentContentType, False, False, frmMediaInfo.currentContentID, False)

                    frmMediaInfo.txtMediaDetails.Text = ""
                    frmMediaInfo.ToolTip1.SetToolTip(frmMediaInfo.imgThumb, "")
                    frmMediaInfo.txtMediaDetails.Text = sFile
                    frmMediaInfo.doBuildMediaDetailPage("<span class='hh10small'>" & frmMediaInfo.txtMediaDetails.Text & "</span>")
                Else
                    ' Switches to multi-selection when more than one grid row is selected, unless
                    ' forceSingle asks for the single-file view.
                    If videogrid_getSelectedGridRowsCount() > 1 And Not forceSingle Then
                        frmMediaInfo.ToggleVideoImageSingleFilePanels(False, True, False)
                        frmMediaInfo.imgThumb.Visible = False
                        frmMediaInfo.toggleButtons(True, False, False, False, True, False)

                        frmMediaInfo.doBuildInfoPage(0, False, True, "", False, infObj)
                        currentMovie = ""
                        frmMediaInfo.bMultipleMediaSelected = True
                        frmMediaInfo.currentContentInfo = ""
                        frmMediaInfo.currentContentID = ""
                        frmMediaInfo.currentContentType = mediaTypes.multipleselection
                        frmMediaInfo.Text = "Multiple selected"
                        infObj.header = videogrid_getSelectedGridRowsCount().ToString & " videos selected, updates will be applied to all"
                        ' Keywords are loaded with an empty path and the multi-selection flag set.
                        ' The assignedkeywords element is then emptied by script, so no single
                        ' file's keywords appear to apply to the whole group.
                        loadAssignedKeywords("", g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, 2, True, False, "", False)
                        frmMediaInfo.doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                        execJSScript(frmMediaInfo.wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = ''")
                        frmMediaInfo.txtMediaDetails.Text = ""

                        Dim sbf As New StringBuilder

                        ' Builds one div for each entry in g_videoSelectedParams, adding evenrow
                        ' at positions 0, 2, 4 and so on. The path and file name are joined with
                        ' no separator between them.
                        For fNum As Integer = 0 To g_videoSelectedParams.Count - 1
                            Dim p As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(fNum))
                            sbf.Append("<div class=""multi-file" & If((fNum Mod 2 = 0), " evenrow", "") & """>" & p.fullpath & p.filename & "</div>")
                        Next

                        infObj.multiHTML = sbf
                        frmMediaInfo.doInitMediaArtPage(-1, True)
                        frmMediaInfo.doCancelCastPage()
                        frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, "", False, True, True, infObj, False, False)
                    Else
                        ' The single-file branch enables the first button only while clips or a
                        ' playlist are on show.
                        frmMediaInfo.ToggleVideoImageSingleFilePanels(True, False, False)
                        If bShowingVideoClips Or bShowingPlaylist Then
                            frmMediaInfo.toggleButtons(True, False, False, False, False, False)
                        Else
                            frmMediaInfo.toggleButtons(False, False, False, False, False, False)
                        End If
                        filename = CStr(splitFileAndPath(sFile, True))
                        filepath = CStr(splitFileAndPath(sFile, False))

                        frmMediaInfo.currentContentInfo = sFile
                        ' The id comes back as a string and is later passed through CInt for the
                        ' title lookup and the media-art page.
                        frmMediaInfo.currentContentID = getMovieIDByName(filename, filepath)
                        thumb = g_VideoThumbnailTools.getVideoThumbnail(sFile, frmMediaInfo.currentContentID, False, "")

                        frmMediaInfo.currentContentType = mediaTypes.movie
                        currentMovie = sFile
                        frmMediaInfo.Text = "Loading..."

                        ' The flag stays raised only around the list and page highlight, before
                        ' the info page is built.
                        bRefreshingInfo = True

                        highlightMovieInListAndPage(frmMediaInfo.currentContentID, True, sFile, False, False)
                        bRefreshingInfo = False

                        frmMediaInfo.doBuildInfoPage(frmMediaInfo.currentContentID, False, False, "", False, infObj)

                        ' With no stored video thumbnail, the local no-thumbnail image is used.
                        If thumb = "" Then : thumb = EZFP_THUMBNAIL_NONE_LOCAL : End If

                        frmMediaInfo.resizeMyImage()
                        ' When bypasstitle is set, both the title lookup and the TMDb search by
                        ' title are skipped.
                        If Not bypasstitle Then
                            frmMediaInfo.getMediaInfoTitle(CInt(frmMediaInfo.currentContentID), frmMediaInfo.currentContentInfo)
                            frmMediaInfo.getTMDbSearchResultsByTitle()
                        End If

                        frmMediaInfo.txtTitle.Enabled = True
                        frmMediaInfo.txtFilename.Enabled = True
                        frmMediaInfo.txtFilename.Text = Path.GetFileName(frmMediaInfo.currentContentInfo)
                        frmMediaInfo.txtDescription.Text = getMediaDescription(frmMediaInfo.currentContentType, frmMediaInfo.currentContentInfo, frmMediaInfo.currentContentID, True)
                        frmMediaInfo.txtDescription.Enabled = True
                        frmMediaInfo.imgThumb.Visible = True
                        g_mediaArtContentID = frmMediaInfo.currentContentID

                        ' This is the only keyword load that passes True as the last argument, and
                        ' the only one that passes the file's own content id.
                        loadAssignedKeywords(sFile, g_movieInfoKeywords, searchCrit, frmMediaInfo.wbMediaInfo, 2, False, False, frmMediaInfo.currentContentID, True)
                        frmMediaInfo.doBuildMediaDetailPage(getMediaInfo(sFile, MediaInfoNET.StreamKind.General, "", 0))

                        frmMediaInfo.Text = filepath
                        ' autoEditMode reaches the dialog only through this single-file call.
                        frmMediaInfo.initMediaInfoMainDetails(frmMediaInfo.currentContentType, thumb, True, False, False, infObj, True, autoEditMode)
                        frmMediaInfo.ToolTip1.SetToolTip(frmMediaInfo.imgThumb, "Click to view fullscreen, right-click to play video")
                        frmMediaInfo.doInitMediaArtPage(CInt(frmMediaInfo.currentContentID), False)
                        frmMediaInfo.doInitCastPage(1, "[NONE]", g_movieInfoKeywords)
                    End If
                End If
                ' Runs after every branch whose typ is outside 0 to 2, whether folder node,
                ' multi-selection or single file.
                frmMediaInfo.doToggleEditableFields()

        End Select

        ' selectTab switches the details tab only when it is zero or more. The default -1 leaves
        ' the current tab as it is.
        If selectTab > -1 Then
            frmMediaInfo.doToggleDetailsInfo(selectTab)
        End If

        displayStatus("", False, -1, False)

        ' A hidden dialog opens modally when more than one grid row is selected, and modelessly
        ' owned by this form otherwise. A visible dialog is brought forward, or, while frmMaxPic
        ' is open, the fullscreen view is refreshed from imgThumb.Tag.
        If bypassshow = False Then
            If Not frmMediaInfo.Visible Then
                If videogrid_getSelectedGridRowsCount() > 1 Then
                    frmMediaInfo.doResizeMe()
                    frmMediaInfo.ShowDialog()
                Else
                    frmMediaInfo.doResizeMe()
                    frmMediaInfo.Show(Me)
                End If
                frmMediaInfo.Focus()
                frmMediaInfo.BringToFront()
            Else
                If frmMaxPic.Visible Then
                    doShowMaxMediaThumbnail(CStr(frmMediaInfo.imgThumb.Tag), -1, True, False)
                Else
                    frmMediaInfo.Focus()
                    frmMediaInfo.BringToFront()
                End If
            End If
            ' Restores a minimized dialog so the refreshed content can be seen. This happens
            ' whenever bypassshow is False.
            If frmMediaInfo.WindowState = FormWindowState.Minimized Then
                frmMediaInfo.WindowState = FormWindowState.Normal
            End If

        End If
    End Sub

    ''' <summary>
    ''' Turns a folder entry into the g_vidFolderCount key. For example, EZFP_ROOT_FOLDER &amp;
    ''' "D:\Movies" sets isrootfolder to True, and result becomes the path without the marker after
    ''' addSlash. folderid is stripCharacters(result) &amp; "_td", and fcntid puts the root marker
    ''' back in front of folderid.
    ''' </summary>
    Private Sub determineFolderParams(ByRef result As String, ByRef isrootfolder As Boolean, ByRef folderid As String, ByRef fcntid As String)
        isrootfolder = result.Contains(EZFP_ROOT_FOLDER)
        result = addSlash(result.Replace(EZFP_ROOT_FOLDER, ""))
        folderid = stripCharacters(result) & "_td"
        fcntid = IIf(isrootfolder, EZFP_ROOT_FOLDER, "") & folderid

    End Sub

    ''' <summary>
    ''' Works out a folder's thumbnail name (thumb) and the full image path to display (imgThumb).
    ''' Nothing is changed when category is Nothing.
    ''' </summary>
    Public Sub determineVideoFolderThumbnail(ByRef thumb As String,
                                             ByRef imgThumb As String,
                                             ByRef hasDefaultFolderthumb As Boolean,
                                             result As String, category As String, bNoVideos As Boolean,
                                             ln As String, bCreateThumbnail As Boolean, settingsDefaultFolderThumb As String,
                                             Optional bypassDisplayUpdate As Boolean = False, Optional ByRef alreadyexists As Boolean = False)

        ' Both folder markers are removed before the path is used for the category lookup, the
        ' directory check and the creation of a thumbnail.
        result = addSlash(result.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))
        If Not IsNothing(category) Then
            ' A favourites marker or a blank category is replaced by the category derived from the
            ' folder path.
            If category.Equals(EZFP_FAVORITE_FOLDERS) Or category.Trim.Length = 0 Then : category = doGetCategoryFromMediaPath(result, 0) : End If
            ' A caller-supplied thumb is kept as it is. Otherwise the stored "folder_vthumb_" & ln
            ' entry is looked up. If there is none, thumbnail creation is allowed, the folder has
            ' videos and it exists on disk, a thumbnail is created and the entry is read again
            ' with True.
            If thumb = "" Then
                thumb = getCategoryFolderThumbnail("folder_vthumb_" & ln, False)
                If thumb = "" And bCreateThumbnail And Not bNoVideos Then
                    If Directory.Exists(result) Then
                        doCreateVideoFolderThumb(1, result, gvCategoryid, ln, "")
                        thumb = getCategoryFolderThumbnail("folder_vthumb_" & ln, True)
                    End If
                End If
            End If

            ' When hasDefaultFolderthumb is True, thumb is a name inside the folder itself.
            ' Otherwise it is a name inside ezfpImageThumbFolder. An empty thumb gives
            ' empty-folder.png in both cases.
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
        End If
    End Sub
End Class
