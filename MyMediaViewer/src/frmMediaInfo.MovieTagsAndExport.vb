' Handles tagging and metadata export for the media info form, working through shared state such
' as currentContentInfo, currentContentID, mediaType and the g_ keyword dictionaries.
' addTagsToMovie merges a keyword set into either the single loaded item or every entry of
' g_videoSelectedParams, then refreshes the cast page. toggleButtons sets button and label
' visibility and TMDBAllowedOptions from the media type and the kind of selection. exportMetadata
' joins each image's assigned keyword values with semicolons and writes them with
' SaveEXIFMetadata, working on a folder or category query, the selected grid images, or the
' current picture. doBuildMediaDetailPage restyles media-info HTML, writes it to a temp file and
' loads it into wbMediaDetails, and can start a background worker for advanced image details.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    '--------------------------------------------------------------------------------------------------------------------  MEDIA TAGGING SUPPORT
    Public Sub addTagsToMovie(ByVal keywords As Dictionary(Of String, String), Optional ByVal bAddToRecent As Boolean = True)
        'add keywords to movie selected
        Dim selectedMovieValues As String = "[NONE]"

        ' Only the first value in the dictionary's order is kept for the cast page refresh; for
        ' example {"a"->"Drama","b"->"Comedy"} gives "Drama", while Nothing or an empty dictionary
        ' leaves "[NONE]".
        If Not IsNothing(keywords) AndAlso keywords.Count > 0 Then
            selectedMovieValues = keywords.Values(0)
        End If

        ' A non-empty currentContentInfo means one item is loaded; an empty one means a multiple
        ' selection whose files are held in g_videoSelectedParams.
        If currentContentInfo <> "" Then
            'simple -- update one movie file
            Dim doMediaArt As Boolean = Me.Visible And frmMain.isValidVideoItem()
            If doMediaArt Then
                ' If currentContentID cannot be converted, the error is swallowed and
                ' g_mediaArtContentID keeps its previous value.
                Try
                    g_mediaArtContentID = CInt(currentContentID) 'get media art content id if applicable (clips have the same mediaartid!"
                Catch ex As Exception
                End Try
            End If
            ' For clips, the content id is passed as the clip id. When a playlist is also showing,
            ' the playlist id is resolved from that clip; otherwise both ids are -1.
            addToAssignedKeywords(g_movieInfoKeywords, currentContentInfo, 2, False, keywords, wbMediaInfo, True, False, True, False, False, bAddToRecent, False,
                                  CInt(If(currentContentType = mediaTypes.clips, currentContentID, -1)), If(bShowingPlaylist And currentContentType = mediaTypes.clips,
                                      doGetPlaylistIDByClipID(CInt(currentContentID), currentplaylist), -1), doMediaArt)
            ' Pages 0 and 1 refresh with page 0 and no keyword dictionary, and only while the form
            ' is visible. Any other page refreshes with page 1 and g_movieInfoKeywords, and only
            ' when media art applies.
            Select Case iVideoPage
                Case 0, 1
                    If Me.Visible Then
                        doInitCastPage(0, selectedMovieValues, Nothing)
                    End If
                Case Else
                    If doMediaArt Then
                        doInitCastPage(1, selectedMovieValues, g_movieInfoKeywords)
                    End If
            End Select
        Else
            'complex -- update multiple movie files
            Dim myTitle As String = Me.Text
            Dim fileinfo As videoSelectedParams, x As Integer, myFilePath As String
            ' One scratch dictionary is reused and cleared for each file, so keywords from one
            ' file never carry into the next.
            Dim g_movieInfoKeywordsTemp As Dictionary(Of String, String) = New Dictionary(Of String, String)

            'for each file, load it's keywords and then apply new keywords from those being updated here...
            For x = 0 To g_videoSelectedParams.Count - 1
                ' Entries are reached by key position, so the order follows the dictionary's key
                ' enumeration.
                fileinfo = g_videoSelectedParams(g_videoSelectedParams.Keys(x))
                myFilePath = fileinfo.fullpath & fileinfo.filename
                Me.Text = "Updating " & myFilePath & "..."
                g_movieInfoKeywordsTemp.Clear()
                ' The file's existing keywords are loaded into the scratch dictionary first, so
                ' the new keywords are merged with them rather than with the form's own
                ' g_movieInfoKeywords.
                loadAssignedKeywords(myFilePath, g_movieInfoKeywordsTemp, searchCrit, wbMediaInfo, 2, False, True, "", False) 'this won't screw with our assigned keywords assuming we don't pass g_movieinfokeywords
                addToAssignedKeywords(g_movieInfoKeywordsTemp, myFilePath, 2, False, keywords, wbMediaInfo, True, True, True, True, False, bAddToRecent, False, -1, -1, False)
                ' The lock is checked after each file is written, so when it is set the loop stops
                ' with the files processed so far already updated and the rest untouched.
                If g_bFeatureLocked Then
                    'canceling out of here...
                    Exit For
                End If
            Next
            'Clear values for next file added...
            addToAssignedKeywords(g_movieInfoKeywords, "EZFPMULTI", 2, False, keywords, wbMediaInfo, True, True, True, False, False, bAddToRecent, False, -1, -1, False) 'this won't screw with our assigned keywords

            'update gui for multiple selection
            If Me.Visible Then
                ' After a multiple update, the cast page is rebuilt on page 0 without a keyword
                ' dictionary, the same as for a single item on pages 0 and 1.
                doInitCastPage(0, selectedMovieValues, Nothing)
            End If

            ' Restores the caption saved before the loop, because each file overwrote it with a
            ' progress message.
            Me.Text = myTitle

        End If

    End Sub
    '--------------------------------------------------------------------------------------------------------------------  MEDIA TAGGING SUPPORT
    Public Sub debugWeb(params As String)
        'not needed
    End Sub
    ''' <summary>
    ''' Every button is first reset to visible and enabled, and then each case hides or restricts
    ''' it. As a result, the outcome depends only on the current arguments and flags, not on the
    ''' previous call.
    ''' </summary>
    Public Sub toggleButtons(hidenav As Boolean, Optional ByVal isCategoryFolder As Boolean = False, Optional ByVal allowImportExport As Boolean = False,
                                    Optional ByVal disableParseFilename As Boolean = False, Optional ByVal isMultipleSelection As Boolean = False, Optional ByVal isVideoClips As Boolean = False)
        'hide / show nav buttons...
        btnLoadPreset.Visible = True
        btnLoadPreset.Enabled = True
        btnNavPrevious.Visible = True
        btnNavNext.Visible = True

        ' NFO import is enabled for movies and disabled for pictures; any other media type leaves
        ' Enabled as it was.
        btnImportNFO.Visible = True
        Select Case mediaType
            Case mediaTypes.movies
                btnImportNFO.Enabled = True
            Case mediaTypes.pictures
                btnImportNFO.Enabled = False
        End Select

        btnParseFilename.Visible = True
        btnParseFilename.Enabled = True

        btnImportTags.Visible = True
        btnImportTags.Enabled = True

        ' A category folder hides navigation and both labels, sets the options to "0123" (or "012"
        ' for playlists and video clips), then exits early, so hidenav, isMultipleSelection and
        ' isVideoClips have no effect here.
        If isCategoryFolder Then
            btnLoadPreset.Visible = True
            btnNavPrevious.Visible = False
            btnNavNext.Visible = False
            Select Case mediaType
                Case mediaTypes.movies
                    TMDBAllowedOptions = "0123"
                    If bShowingPlaylist Or bShowingVideoClips Then
                        TMDBAllowedOptions = "012"
                    End If
            End Select
            lblShowMediaArt.visible = False
            lblShowOverview.Visible = False
            doToggleDetailsInfo(2)

            Exit Sub
        Else
            lblShowOverview.Visible = True
        End If

        ' For movies the options are set in order: "12" for a multiple selection, otherwise
        ' "01234", and then "0124" whenever a playlist is showing or isVideoClips is set. So a
        ' multiple selection inside a playlist ends up with "0124".
        Select Case mediaType
            Case mediaTypes.movies
                btnLoadPreset.Visible = True
                If isMultipleSelection Then
                    lblShowMediaArt.visible = False
                    TMDBAllowedOptions = "12"
                    lblShowOverview.Visible = False
                    doToggleDetailsInfo(2)
                Else
                    If isVideoClips Then
                        lblShowMediaArt.visible = False
                        doToggleDetailsInfo(2)
                    Else
                        lblShowMediaArt.visible = True
                    End If

                    TMDBAllowedOptions = "01234"
                End If

                If bShowingPlaylist Or isVideoClips Then
                    TMDBAllowedOptions = "0124"
                End If

                If hidenav Then
                    btnNavPrevious.Visible = False
                    btnNavNext.Visible = False
                Else
                    btnNavPrevious.Visible = True
                    btnNavNext.Visible = True
                End If
            ' Pictures never show the media art label; the details view switches to mode 2 for a
            ' multiple selection and to mode 1 otherwise.
            Case mediaTypes.pictures
                lblShowMediaArt.visible = False
                'disable lblShowMediaArt & program options for pictures
                If isMultipleSelection Then
                    lblShowOverview.visible = False
                    doToggleDetailsInfo(2)
                Else
                    doToggleDetailsInfo(1)
                End If
                btnLoadPreset.Visible = True
                If hidenav Then
                    btnNavPrevious.Visible = False
                    btnNavNext.Visible = False
                Else
                    btnNavPrevious.Visible = True
                    btnNavNext.Visible = True
                End If
        End Select
    End Sub
    Public Sub doClearRecentTags()
        'clear recent tags
        doGlobalClearRecentTags()
    End Sub
    '--------------------------------------------------------------------------------------------------------------------  MEDIA TAGGING SUPPORT
    Public Sub doAddNewTagValue(ByVal catIdx As Integer)
        'add a new tag value to a category selected
        doGlobalAddNewTagValue(catIdx)
    End Sub

    ''' <summary>
    ''' Repaints the top border whenever the caption changes, for example with each progress message
    ''' written in addTagsToMovie.
    ''' </summary>
    Private Sub frmMediaInfo_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        pnlTopBorder.Refresh()
    End Sub

    Private Sub imgThumb_Click(sender As Object, e As EventArgs) Handles imgThumb.Click
        ' The thumbnail's Tag holds the image path; when it is blank, clicks do nothing.
        If Trim(imgThumb.Tag) <> "" Then
            Select Case CType(e, System.Windows.Forms.MouseEventArgs).Button
                ' A left click shows the enlarged thumbnail and exits, passing the picture id only
                ' on the images page for pictures and -1 otherwise. A right click falls through to
                ' playback, and any other button exits.
                Case Windows.Forms.MouseButtons.Left
                    'show preview - only if it's a movie folder / picture folder or category
                    doShowMaxMediaThumbnail(imgThumb.Tag, IIf(mediaType = mediaTypes.pictures, IIf(iImagePage = IMAGE_PAGE_IMAGES, currentContentID, -1), -1), True, False)
                    Exit Sub
                Case Windows.Forms.MouseButtons.Right
                    'play it...
                Case Else
                    Exit Sub
            End Select

            'additional logic on double-click to play video if right button pressed & category's association is set to playable
            If mediaType = mediaTypes.movies Then
                ' Playback needs a single loaded movie item. The event args are cast to
                ' MouseEventArgs, which assumes the click came from the mouse.
                If currentContentInfo <> "" Then
                    Select Case currentContentType
                        Case mediaTypes.movie
                            frmMain.Playit(currentContentID, currentContentInfo, False, False, False, False, False, -1, -1, False)
                        Case mediaTypes.clips
                            ' A clip plays its parent media through currentMainID, with the path
                            ' built in the query as fullpath + filename.
                            frmMain.Playit(currentMainID, getMediaDataByID(currentMainID, "(fullpath + filename) as medianame", 0, "medianame"), False, False, False, False, False, -1, -1, False)
                    End Select
                End If
            End If
        End If
    End Sub
    Public Sub doInitMediaTitle(title As String)
        txtTitle.Text = title
    End Sub
    ''' <summary>
    ''' Movies take the title column by id. Pictures find the row index in tblPictures (FindIndex
    ''' gives -1 when the id is absent) and have the main form build the title from the file name,
    ''' with and without its extension.
    ''' </summary>
    Public Sub getMediaInfoTitle(id As Integer, filename As String)
        Select Case mediaType
            Case mediaTypes.movies
                doInitMediaTitle(getMediaDataByID(id, "title", 0, ""))
            Case mediaTypes.pictures
                Dim picindex = tblPictures.FindIndex(Function(p As pictures) p.ID = id)
                Dim bKeepExtension As Boolean = True
                doInitMediaTitle(frmMain.picturegrid_doGetTitle(splitFileAndPath(filename, bKeepExtension), splitFileAndPath(filename, False), CStr(id), picindex, True, True, False))
        End Select
    End Sub
    Public Sub exportMetadata()
        Dim commentInfo As String

        ' While the feature lock is set, export only shows the notice.
        If g_bFeatureLocked Then
            showFeatureLockedNotice()
            Exit Sub
        End If

        commentInfo = ""

        ' Each of these three prefixes starts a bulk export. The prefix is removed to leave a
        ' folder path or category name, and the user must confirm before anything is written.
        If currentContentInfo.StartsWith(EZFP_CONTENT_FOLDER) Or currentContentInfo.StartsWith(EZFP_CONTENT_CATEGORY) Or currentContentInfo.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
            'export metadata for media files under this folder / category...

            Dim dbSQL As String = ""
            Dim keywords As New Dictionary(Of String, String)
            Dim fname As String = ""
            Dim imgList As List(Of pictures), myTitle As String

            'are we dealing with a folder?
            Dim mypath As String = "", top As Integer = Me.Top
            If currentContentInfo.StartsWith(EZFP_CONTENT_FOLDER) Then
                mypath = Replace(currentContentInfo, EZFP_CONTENT_FOLDER, "")
                If frmEZFPMessageBox.showEZFPMsgBox("Do you want to export tags for all images in '" & mypath & "'?" & vbCrLf & vbCrLf & "Tags assigned to each image in this folder will be exported to the respective files.",
                                                MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' Single quotes are doubled so that a path such as O'Neil stays inside the SQL
                ' string literal.
                dbSQL = "SELECT * FROM pictures WHERE fullpath = '" & Replace(mypath, "'", "''") & "'"
            ElseIf currentContentInfo.StartsWith(EZFP_CONTENT_CATEGORY) Then
                mypath = Replace(currentContentInfo, EZFP_CONTENT_CATEGORY, "")
                If frmEZFPMessageBox.showEZFPMsgBox("Do you want to export tags for all images in '" & mypath & "'?" & vbCrLf & vbCrLf & "Tags assigned to each image in this category will be exported to the respective files.",
                                                MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' A category export selects every picture whose category id matches the id looked
                ' up by name.
                dbSQL = "SELECT * FROM pictures WHERE categoryid = " & getCategoryIdByName(mypath, 1) & ""
            ElseIf currentContentInfo.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                mypath = Replace(currentContentInfo, EZFP_CONTENT_MULTIPLEFOLDERS, "")
                If frmEZFPMessageBox.showEZFPMsgBox("Do you want to export tags for all images in '" & mypath & "'?" & vbCrLf & vbCrLf & "Tags assigned to each image in these folders will be exported to the respective files.",
                                                MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' Multiple folders use the global gCategory for the category, not mypath, and
                ' match mypath as a fullpath prefix with LIKE, so subfolders are included.
                dbSQL = "SELECT * FROM pictures WHERE categoryid = " & getCategoryIdByName(gCategory, 1) & " and fullpath like '" & Replace(mypath, "'", "''") & "%'"
            End If

            If dbSQL <> "" Then
                Dim idxCtr As Integer = 0
                ' Pending UI messages are pumped and the busy cursor is shown before the database
                ' search starts.
                DoEvents(False)
                showCursor(1)

                'then show hourglass - export data (assumes global category is still pointing to the category selected in the tree view)
                frmMain.displayStatus("Searching for images...", False, -1, False)
                imgList = getImagesBySQLHelper(dbSQL)
                If imgList.Count > 0 Then
                    ' Each image's keyword values are trimmed and joined with semicolons; for
                    ' example " Beach" and "Sunset " give "Beach;Sunset". An image with no
                    ' keywords still gets an empty string written.
                    For Each rec In imgList
                        idxCtr += 1
                        'build full path & get tags...
                        fname = rec.fullpath & rec.filename
                        frmMain.displayStatus("Exporting (" & idxCtr & " of " & imgList.Count & ") - " & fname, False, -1, False)
                        keywords.Clear()
                        loadAssignedKeywords(fname, keywords, Nothing, Nothing, 3, False, True, "", False)
                        commentInfo = ""
                        For Each k As KeyValuePair(Of String, String) In keywords
                            If commentInfo.Length > 0 Then
                                commentInfo = commentInfo & ";"
                            End If
                            commentInfo = commentInfo & k.Value.Trim
                        Next
                        SaveEXIFMetadata(commentinfo, fname, True)
                    Next
                End If
                ' The cursor and status bar are reset after the loop, and the completion message
                ' appears even when the query found no images.
                imgList = Nothing

                frmMain.displayStatus("", False, -1, False)
                showCursor(0) 'default

                frmEZFPMessageBox.showEZFPMsgBox("Export complete!", vbInformation, vbOKOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

            End If
        ElseIf frmMain.getSelectedImages_Count > 1 Then
            Dim fullpath As String
            Dim keywords As New Dictionary(Of String, String)

            ' The selected grid rows are exported the same way as in the folder branch, but
            ' without a confirmation prompt.
            For Each rec In tblPictures.FindAll(Function(t) t.selected = True)
                fullpath = rec.fullpath & rec.filename
                frmMain.displayStatus("Exporting tags for: " & fullpath, False, -1, False)
                keywords.Clear()
                loadAssignedKeywords(fullpath, keywords, Nothing, Nothing, 3, False, True, "", False)
                commentInfo = ""
                For Each k As KeyValuePair(Of String, String) In keywords
                    If commentInfo.Length > 0 Then
                        commentInfo = commentInfo & ";"
                    End If
                    commentInfo = commentInfo & k.Value.Trim
                Next
                SaveEXIFMetadata(commentinfo, fullpath, True)
            Next
            frmMain.displayStatus("", False, -1, False)
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Export complete!", vbInformation, vbOKOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            'it's a single file
            For Each k As KeyValuePair(Of String, String) In g_pictureInfoKeywords
                If commentInfo.Length > 0 Then
                    commentInfo = commentInfo & ";"
                End If
                commentInfo = commentInfo & k.Value.Trim
            Next
            ' A single file takes its keywords from the in-memory g_pictureInfoKeywords and its
            ' path from currentContentInfo. The detail page is then rebuilt from a fresh
            ' media-info read so the new EXIF data appears.
            SaveEXIFMetadata(commentinfo, currentContentInfo, False)
            'refresh EXIF Info
            doBuildMediaDetailPage(getMediaInfo(currentPicture, MediaInfoNET.StreamKind.General, "", 0))
        End If
    End Sub
    ''' <summary>
    ''' The three import buttons share doMediaTagImport and differ only in mode: 1 for parse
    ''' filename, 2 for import tags and 3 for import NFO.
    ''' </summary>
    Private Sub btnParseFilename_Click(sender As Object, e As EventArgs) Handles btnParseFilename.Click
        doMediaTagImport(1, Me, mediaType) 'pass current form
    End Sub

    Private Sub btnImportTags_Click(sender As Object, e As EventArgs) Handles btnImportTags.Click
        doMediaTagImport(2, Me, mediaType) 'pass current form
    End Sub
    Private Sub btnImportNFO_Click(sender As Object, e As EventArgs) Handles btnImportNFO.Click
        doMediaTagImport(3, Me, mediaType) 'pass current form
    End Sub
    Public Sub doToggleFileLevelNotification(ByVal _show As Boolean)
        ' The " *" suffix is removed before it is re-added, so repeated calls never stack markers;
        ' for example "Import Tags *" becomes "Import Tags" and gains " *" again only when _show
        ' is True.
        btnParseFilename.Text = btnParseFilename.Text.Replace(" *", "")
        btnImportNFO.Text = btnImportNFO.Text.Replace(" *", "")
        btnImportTags.Text = btnImportTags.Text.Replace(" *", "")

        If _show Then
            btnParseFilename.Text = btnParseFilename.Text & " *"
            btnImportNFO.Text = btnImportNFO.Text & " *"
            btnImportTags.Text = btnImportTags.Text & " *"
        End If
        lblTagsAppliedFileLevel.Visible = _show
        lblTagsAppliedFileLevel.Text = "* updates will apply at the " & If(mediaType = mediaTypes.movies, "video", "image") & " level"
    End Sub
    ''' <summary>
    ''' Once the tag category page has loaded, the mouse-over hook is attached, bWebDocComplete is
    ''' set, the categories are drawn and the form is resized.
    ''' </summary>
    Private Sub wbTagCategories_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbTagCategories.DocumentCompleted
        attachWebBrowserMouseOverEvent(Me, wbTagCategories)
        'show their preferences...
        bWebDocComplete = True
        doShowMediaTagCategories(wbTagCategories)
        doResizeMe()
    End Sub
    Public Sub resizeMyImage()
    End Sub
    Private Sub btnExportTags_Click(sender As Object, e As EventArgs) Handles btnExportTags.Click
        exportMetadata()
    End Sub

    ''' <summary>
    ''' The preset button opens search options mode 4 for movies and mode 5 for pictures.
    ''' </summary>
    Private Sub btnLoadPreset_Click(sender As Object, e As EventArgs) Handles btnLoadPreset.Click
        Select Case mediaType
            Case mediaTypes.movies
                frmMain.showSearchOptions(4, True)
            Case mediaTypes.pictures
                frmMain.showSearchOptions(5, True)
        End Select
    End Sub
    Public Sub doBuildMediaDetailPage(inHTML As String)
        Try

            Dim sb As New Text.StringBuilder

            ' The shared header is built first, then page-specific CSS is appended, and the body
            ' tag closes the head section.
            sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False))
            sb.Append("<style type='text/css'>")
            sb.Append("thead tr { ")
            sb.Append(" border-bottom: 10px solid white; ")
            sb.Append("}")
            sb.Append("thead th { ")
            ' The isLightColor check with threshold 220 decides whether table headers swap the
            ' header background and foreground program colors or use white text on the header
            ' background.
            sb.Append(" font:12px Arial, sans-serif; font-weight: bold; padding-left:4px; padding-bottom:5px; padding-top:5px; border-bottom:5px solid #ffffff; " & If(isLightColor(Nothing, False, 220), "color:#" & g_programColors.cPageHdrBackcolor & "; background-color:#" & g_programColors.cPageHdrForecolor & ";", "color:#ffffff; background-color:#" & g_programColors.cPageHdrBackcolor & ";") & " ")
            sb.Append("}")
            sb.Append(".tdfbold { ")
            sb.Append(" vertical-align:middle; padding-top:2px; padding-left:5px; background-color:#EFEFEF; font:12px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: bold; ")
            sb.Append("}")
            sb.Append(".tdf { ")
            sb.Append(" padding-top:2px; padding-left:5px; font:12px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: normal; ")
            sb.Append("}")

            ' Both classes draw a small triangle from a zero-size box with one colored border:
            ' collapse-me points down and expand-me points up, each fixed to the bottom-left
            ' corner.
            sb.Append(".collapse-me { ")
            sb.Append("   cursor:pointer;")
            sb.Append("   margin-left:5px;")
            sb.Append("   width: 0;")
            sb.Append("   height: 0; position:fixed; bottom:2px; left:0px;")
            sb.Append("   border-style: solid;")
            sb.Append("   border-width: 10px 7px 0 7px;")
            sb.Append("   border-color: #" & g_programColors.cPageHdrBackcolor & " transparent transparent transparent;")
            sb.Append("}")
            sb.Append(".expand-me { ")
            sb.Append("   cursor:pointer;")
            sb.Append("   margin-left:5px;")
            sb.Append("   width: 0;")
            sb.Append("   height: 0; position:fixed; bottom:2px; left:0px;")
            sb.Append("   border-style: solid;")
            sb.Append("   border-width: 0 7px 10px 7px;")
            sb.Append("   border-color: transparent transparent #" & g_programColors.cPageHdrBackcolor & " transparent;")
            sb.Append("}")

            sb.Append("#mediainfo { ")
            sb.Append("position:absolute; ")
            sb.Append("top:0; ")
            sb.Append("right:0; ")
            sb.Append("bottom:0; ")
            sb.Append("left:0; ")
            sb.Append("}")
            sb.Append("</style>")
            sb.Append("</HEAD><BODY style='background-color:#ffffff; color:#1C1C1C; padding:0px; 5px; 0px; 5px;'>")

            ' The media-info HTML is rewritten for this layout: tables become 97% wide, label
            ' cells get the bold class at 30% width and value cells the normal class at 70%.
            inHTML = Replace(inHTML, "<table width='100%'", "<table width='97%'")

            inHTML = Replace(inHTML, "<td nowrap>", "<td class='tdfbold' width='30%'>")
            inHTML = Replace(inHTML, "<td>", "<td class='tdf' width='70%'>")

            ' For movies, and for pictures on the images page, a file properties link is added to
            ' the General header; its click calls window.external.doShowFileProperties.
            If mediaType = mediaTypes.movies Or (mediaType = mediaTypes.pictures And iImagePage = IMAGE_PAGE_IMAGES) Then
                'meadiainfo has logic to return nothing if user hides "do not....
                inHTML = Replace(inHTML, "&nbsp;General", "<div style='position:relative;'>&nbsp;General<span class='hh10small' title='open file properties dialog' style='position:absolute; top:0px; right:10px; cursor:pointer; text-decoration:underline;' onclick='window.external.doShowFileProperties();'>file properties</span></div>")
            End If
            ' These exact "#0" header matches must run before the colspan replacement below,
            ' because that replacement changes the "<th colspan=2>" text they search for.
            inHTML = Replace(inHTML, "<th colspan=2>&nbsp;Video #0</th>", "<th colspan=2>&nbsp;Video</th>")
            inHTML = Replace(inHTML, "<th colspan=2>&nbsp;Image #0</th>", "<th colspan=2>&nbsp;Image</th>")
            inHTML = Replace(inHTML, "<th colspan=2>&nbsp;Audio #0</th>", "<th colspan=2>&nbsp;Audio</th>")

            inHTML = Replace(inHTML, "colspan=2", "colspan=2 style='text-align:left;'")
            ' Runs after the width replacement above, so every table, including the narrowed ones,
            ' also gets zero cell spacing and a bottom margin.
            inHTML = Replace(inHTML, "<table ", "<table cellpadding='0' cellspacing='0' style='margin-bottom:12px;' ")
            sb.Append("<div id='mediainfo'>")
            sb.Append(inHTML)

            ' The advanced details table starts with a processing image in the image-advanced-info
            ' body for the worker's results to fill. A busy worker is cancelled and waited on
            ' first, because BackgroundWorker.RunWorkerAsync throws while a previous run is still
            ' busy.
            If mediaType = mediaTypes.pictures AndAlso iImagePage = IMAGE_PAGE_IMAGES AndAlso frmMain.getSelectedImages_Count = 1 AndAlso showAdvancedImageProps Then
                sb.Append("<table cellpadding='0' cellspacing='0' style='margin-bottom:12px;' width='97%'>")
                sb.Append("<thead><tr>")
                sb.Append("<th colspan=2 style='text-align:left;'>&nbsp;Advanced Image Details</th>")
                sb.Append("</tr></thead>")
                sb.Append("<tbody id='image-advanced-info'><tr><td><img border=0 src='../graphics/processing.gif'></td></tr>")
                sb.Append("</tbody>")
                sb.Append("</table>")
                If bgwAdvancedImageInfo.IsBusy Then
                    bgwAdvancedImageInfo.CancelAsync()
                    While bgwAdvancedImageInfo.IsBusy
                        DoEvents(False)
                    End While
                End If
                bgwAdvancedImageInfo.RunWorkerAsync(currentPicture)
            End If
            sb.Append("</div>")
            sb.Append("</body></html>")
            Try
                ' If writing the page fails, a short message is written to the same file instead,
                ' so the browser still has a page to load. Any other error is swallowed by the
                ' outer Try, leaving the previous page showing.
                QuickWriteFile(LocalAppDataTempFolder & "\" & "mediadetail.htm", sb.ToString, False, False)
            Catch ex As Exception
                QuickWriteFile(LocalAppDataTempFolder & "\" & "mediadetail.htm", "Unable to read media details", False, False)
            End Try
            wbMediaDetails.Navigate(LocalAppDataTempFolder & "\" & "mediadetail.htm")
            sb.Clear()
            sb = Nothing

        Catch ex As Exception
            'do nothing for now
        End Try
    End Sub

End Class
