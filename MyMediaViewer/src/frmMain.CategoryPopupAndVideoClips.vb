' Drives the right-click menu for categories and folders in the movie and picture views, and the
' video bookmark (clip) workflow. Before the menu shows, the Opening handler hides the optional
' items. It then reveals items by media type and by whether the object under the cursor is a
' category or a folder, and finally rebuilds the tag submenu. Creating a clip inserts a videoclips
' row, takes a snapshot thumbnail and flags the movie as bookmarked. It then pushes the new item
' into two browser views, reloads the in-memory clip collection from the database and renumbers
' the shown items. Clip queries come from generateVideoClipSQL, which picks a per-video query
' keyed by checksum or ID (bEZFPChecksum) or the joined all-clips query. Navigation helpers store
' a key in navigation data and enable a timer instead of navigating directly.
Imports ExpTreeLib
Imports System.Text
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Resources
Imports HtmlAgilityPack
Imports System.Threading
Imports System.Security.Permissions
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Read at the end of the Opening handler to fill AddTagsToolStripMenuItem2, so it must be
    ''' assigned before the category/folder menu first opens.
    ''' </summary>
    Public g_TagMenuStrip As TagMenuStrip

    Friend WithEvents RemoveFolderFromCategoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents PasteThumbnailFromClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PasteToFolderToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Sets visibility, text and enabled state of the menu items for the clicked object. It also
    ''' writes currentFolderName and, through doSetQAMenuItem, ezfpQuickAccessImageFolder, which
    ''' later menu actions can read.
    ''' </summary>
    Private Sub PopupMenuCategoriesFolders_Opening(sender As Object, e As CancelEventArgs) Handles PopupMenuCategoriesFolders.Opening

        ' Every optional item is hidden first, so each branch below only has to reveal what
        ' applies to the clicked object.
        MoveFolderToolStripMenuItem.Visible = False
        ToolStripSeparator1.Visible = False
        ToolStripSeparator37.Visible = False
        DeleteFolderToolStripMenuItem.Visible = False
        AddToFavoriteFoldersToolStripMenuItem.Visible = False
        RemakeThumbnailToolStripMenuItem1.Visible = False
        MoveFolderToDifferentCategoryToolStripMenuItem.Visible = False
        QuickAccessToolStripMenuItem.Visible = False
        UpdatePathToolStripMenuItem.Visible = False

        ' Thumbnail paste is offered only when the clipboard holds an image.
        PasteThumbnailFromClipboardToolStripMenuItem.Enabled = doesClipboadHaveAnActualImage()

        FolderCategoryThumbnailToolStripMenuItem.Enabled = True

        ToolStripSeparator1.Visible = True
        RefreshFolderCategoryToolStripMenuItem.Visible = True

        Dim category_Name As String = ""
        Dim isCategoryMenu As Boolean = False
        Dim folderCategories As Dictionary(Of String, List(Of ezfpCategoryPathNode))
        Dim folderData As Dictionary(Of String, ezfpFolderCntParams)

        ' Any media type other than movies falls through to the picture collections. An object
        ' context of 0 means a category was clicked; any other value is treated as a folder.
        Select Case mediaType
            Case mediaTypes.movies
                AddToPlaylistToolStripMenuItem2.Visible = True
                folderCategories = gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                folderData = g_vidFolderCount
                category_Name = currentVideoCategory
                Select Case g_VideoObjectContext
                    Case 0
                        isCategoryMenu = True
                    Case Else
                        isCategoryMenu = False
                End Select
            Case Else
                AddToPlaylistToolStripMenuItem2.Visible = False
                folderCategories = gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                folderData = g_imgFolderCount
                category_Name = currentPictureCategory
                Select Case g_ImageObjectContext
                    Case 0
                        isCategoryMenu = True
                    Case Else
                        isCategoryMenu = False
                End Select
        End Select

        ' Category branch. Folder-level items are added only when the category resolves to exactly
        ' one folder.
        If isCategoryMenu Then
            Select Case isCategoryMenu
                Case True
                    RemoveFolderFromCategoryToolStripMenuItem.Visible = False
                    OpenFolderToolStripMenuItem.Visible = False
                    DeleteCategoryToolStripMenuItem.Visible = True
                    ShowImageFoldercategoryInfoToolStripMenuItem.Text = "Show category info"
                    RenameCategoryToolStripMenuItem.Text = "Rename category"
                    RenameCategoryToolStripMenuItem.Visible = True
                    RenameFolderToolStripMenuItem.Visible = False
                    PasteToFolderToolStripMenuItem.Enabled = False

                    ' The count cache is keyed by EZFP_CATEGORY plus the stripped name, but the
                    ' folder list is keyed by the raw name. Whenever the count key exists, the raw
                    ' name must therefore also be present in folderCategories, or the lookup below
                    ' throws.
                    Dim catStr As String = EZFP_CATEGORY & stripCharacters(category_Name)
                    If folderData.ContainsKey(catStr) Then
                        Dim pnode As List(Of ezfpCategoryPathNode) = folderCategories(category_Name)
                        ' With a single path the category behaves like that folder. Its path
                        ' becomes currentFolderName and the folder actions are shown.
                        If pnode.Count = 1 Then
                            currentFolderName = pnode(0).path
                            If currentFolderName.Trim.Length > 0 Then
                                Dim currentFolder As String = currentFolderName
                                ' A trailing backslash is dropped here, and doSetQAMenuItem adds
                                ' it back with addSlash, so the quick-access key has one form. For
                                ' example, "D:\Pics\" becomes "D:\Pics".
                                If currentFolder.EndsWith("\") Then currentFolder = currentFolder.Substring(0, currentFolder.Length - 1)

                                ToolStripSeparator1.Visible = True
                                ToolStripSeparator37.Visible = True
                                DeleteFolderToolStripMenuItem.Visible = True
                                RemoveFolderFromCategoryToolStripMenuItem.Visible = True
                                RenameFolderToolStripMenuItem.Visible = True
                                ' Paste to folder is enabled when the clipboard holds at least one
                                ' file of the current media type.
                                PasteToFolderToolStripMenuItem.Enabled = If(mediaType = mediaTypes.movies, doesClipboardHaveVideos() > 0, doesClipboardHaveImages() > 0)
                                OpenFolderToolStripMenuItem.Visible = True
                                MoveFolderToDifferentCategoryToolStripMenuItem.Text = "Move folder to a different category"
                                MoveFolderToDifferentCategoryToolStripMenuItem.Visible = True
                                UpdatePathToolStripMenuItem.Visible = True

                                If mediaType = mediaTypes.pictures Then doSetQAMenuItem(currentFolder)
                            End If
                        End If
                    End If

                    AddNewPathToolStripMenuItem.Text = "Add folder to category " & category_Name
                    AddNewPathToolStripMenuItem.Visible = True

                    ' Movie categories swap the refresh item for the remake-thumbnail item;
                    ' picture categories keep refresh and its separator.
                    Select Case mediaType
                        Case mediaTypes.movies
                            RefreshFolderCategoryToolStripMenuItem.Visible = False
                            ToolStripSeparator1.Visible = False
                            RemakeThumbnailToolStripMenuItem1.Visible = True
                        Case mediaTypes.pictures
                            RefreshFolderCategoryToolStripMenuItem.Visible = True
                            ToolStripSeparator1.Visible = True
                    End Select

                    AddNewPathToolStripMenuItem.Enabled = True
                    ' An unnamed category disables the thumbnail and add-folder items and returns
                    ' before the tag menu rebuild, so the tag submenu keeps its previous items.
                    If category_Name = "" Then
                        FolderCategoryThumbnailToolStripMenuItem.Enabled = False
                        AddNewPathToolStripMenuItem.Enabled = False
                        Exit Sub
                    End If
            End Select
        Else
            ' Folder branch: the clicked object is a single folder, or a selection of folders.
            RemoveFolderFromCategoryToolStripMenuItem.Visible = True
            ToolStripSeparator1.Visible = True
            ToolStripSeparator37.Visible = True
            DeleteFolderToolStripMenuItem.Visible = True
            ShowImageFoldercategoryInfoToolStripMenuItem.Text = "Show folder info"
            OpenFolderToolStripMenuItem.Visible = True
            DeleteCategoryToolStripMenuItem.Visible = False
            RenameCategoryToolStripMenuItem.Visible = False
            RenameFolderToolStripMenuItem.Visible = True
            PasteToFolderToolStripMenuItem.Enabled = If(mediaType = mediaTypes.movies, doesClipboardHaveVideos() > 0, doesClipboardHaveImages() > 0)
            AddNewPathToolStripMenuItem.Visible = False

            ' With no current folder there is nothing to act on, so the menu is cancelled and
            ' never appears.
            If currentFolderName = "" Then
                e.Cancel = True
                Exit Sub
            Else
                RefreshFolderCategoryToolStripMenuItem.Visible = False
                ToolStripSeparator1.Visible = False
                Select Case mediaType
                    Case mediaTypes.movies
                        RemakeThumbnailToolStripMenuItem1.Visible = True
                        ' The label is pluralised from the selection count. With 2 selected videos
                        ' it reads "Move folders to a different category".
                        MoveFolderToDifferentCategoryToolStripMenuItem.Text = "Move folder" & If(g_selectedVideoFolders.Count > 1, "s", "") & " to a different category"
                        MoveFolderToDifferentCategoryToolStripMenuItem.Visible = True
                        UpdatePathToolStripMenuItem.Visible = True
                    Case mediaTypes.pictures

                        ' determineFolderParams fills isPicasa, username and albumid by reference.
                        ' g_imgFolderCount is looked up by albumid, and the quick-access item is
                        ' shown only for a known entry that is not a multi-folder.
                        Dim path As String = l_pictureFolderInfo.totalFolders(currentFolderIdx)
                        Dim isPicasa = False
                        Dim albumid As String = ""
                        Dim username As String = ""

                        determineFolderParams(path, isPicasa, username, albumid)

                        If g_imgFolderCount.ContainsKey(albumid) Then
                            If Not g_imgFolderCount(albumid).isMultiFolder Then
                                doSetQAMenuItem(path)
                            End If
                        End If

                        MoveFolderToDifferentCategoryToolStripMenuItem.Text = "Move folder" & If(g_selectedImageFolders.Count > 1, "s", "") & " to a different category"
                        MoveFolderToDifferentCategoryToolStripMenuItem.Visible = True
                        UpdatePathToolStripMenuItem.Visible = True

                End Select
            End If
        End If

        ' The tag submenu is rebuilt with argument 3 on movie page 0 or the picture categories
        ' page, and with 4 on movie page 1 or the picture folders page. Any other page leaves the
        ' submenu as it was.
        Select Case mediaType
            Case mediaTypes.movies
                Select Case iVideoPage
                    Case 0
                        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem2, 3)
                    Case 1
                        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem2, 4)
                End Select
            Case mediaTypes.pictures
                Select Case iImagePage
                    Case IMAGE_PAGE_CATEGORIES
                        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem2, 3)
                    Case IMAGE_PAGE_FOLDERS
                        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem2, 4)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Stores the slash-terminated path as ezfpQuickAccessImageFolder. The caption toggles between
    ''' unpin and pin depending on whether that path is already a key in
    ''' ezfpQuickAccessImageFolders.
    ''' </summary>
    Private Sub doSetQAMenuItem(path As String)
        ezfpQuickAccessImageFolder = addSlash(path)
        QuickAccessToolStripMenuItem.Text = If(ezfpQuickAccessImageFolders.ContainsKey(ezfpQuickAccessImageFolder), "Unpin folder from", "Pin folder to") & " quick access"
        QuickAccessToolStripMenuItem.Visible = True
    End Sub

    Public Sub doHelpNav(link As String)
        doLaunchHyperlink(link)
    End Sub

    ''' <summary>
    ''' Movies drop the category's cached folder-count entry and navigate at once with key 35.
    ''' Pictures clear any active filter and last folder, store the category and key 17, and enable
    ''' tmrNavImages, so navigation happens on the timer tick.
    ''' </summary>
    Public Sub doShowCategory(category As String)
        Dim category_name As String

        Select Case mediaType
            Case mediaTypes.movies
                category_name = stripCharacters(category)
                If g_vidFolderCount.ContainsKey(EZFP_CATEGORY & category_name) Then
                    g_vidFolderCount.Remove(EZFP_CATEGORY & category_name)
                End If
                doMovieNavigate(35, category)

            Case mediaTypes.pictures
                If filterpics <> "" Then
                    navData.lastfolder = ""
                    filterpics = ""
                End If
                ezfpImageNavigationData.category = category
                ezfpImageNavigationData.key = 17
                tmrNavImages.Enabled = True
        End Select
    End Sub

    Private Sub ShowBookmarksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowBookmarksToolStripMenuItem.Click
        ' Opens the clips page for the full movie name in the selected grid row.
        showVideoClipsPage(videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow, "fullmoviename"), False, False, -1, False)
    End Sub

    Private Sub cbAddBookmark_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Writes the bookmark flag to the movies.renamed column and reloads the preview images. It
    ''' then refreshes the grid row and the bm_/bmg_ elements in WebBrowser1 to match.
    ''' </summary>
    Private Sub toggleBookmarkFlag(hasbookmarks As Boolean, movieID As Integer)

        ExecSQL("UPDATE movies SET renamed = {0} WHERE ID = {1}", hasbookmarks, movieID)

        Dim imgdata As String = " "
        imgdata = getBookmarkPreviewImgs(movieID)

        ' In the all-clips view the grid is not updated. Otherwise only the first entry of
        ' g_videoSelectedParams is refreshed.
        If g_VideoClipvideoProps.checksum <> "EZFPSHOWCLIPS" Then
            If videogrid_getSelectedGridRowsCount() > 0 Then
                Dim key As Integer = g_videoSelectedParams.Keys(0)
                With g_videoSelectedParams(key)
                    videogrid_doUpdateData(.ID, .idx, "bookmarks", IIf(hasbookmarks, "1", "0"))
                    videogrid_doGetVideoClips(.fullpath, .filename, .checksum, .ID, .idx, IIf(hasbookmarks, "1", "0"), True, False)
                End With
            End If
        End If

        ' Backslashes are doubled before quotes are escaped so that the backslashes added for
        ' quotes are not doubled again; for example it's becomes it\'s. The result is embedded in
        ' a single-quoted JavaScript string. When the flag is false the text is passed on
        ' unescaped.
        If hasbookmarks Then
            imgdata = Replace(imgdata, "\", "\\")
            imgdata = Replace(Replace(imgdata, "'", "\'"), """", "\""")
        End If

        execJSScript(WebBrowser1, "$('#bm_" & movieID & "').html('" & imgdata & "');", True)
        execJSScript(WebBrowser1, "$('#bm_" & movieID & "').css('visibility', '" & IIf(hasbookmarks, "visible", "hidden") & "');", True)
        execJSScript(WebBrowser1, "$('#bmg_" & movieID & "').html('" & imgdata & "');", True)
        execJSScript(WebBrowser1, "$('#bmg_" & movieID & "').css('visibility', '" & IIf(hasbookmarks, "visible", "hidden") & "');", True)

    End Sub

    ''' <summary>
    ''' Saves a clip of the current video from st to et. These are integer times, and st also sets
    ''' the thumbnail frame and the sort position.
    ''' </summary>
    Sub createVideoClip(ByVal desc As String, ByVal st As Integer, ByVal et As Integer)

        Try
            Dim filename As String = splitFileAndPath(EZFPGlobalMovieName, False)
            Dim newClipID As Integer = getNextVideoClipId(False)
            Dim newClipThumbnail As String = ezfpVideoClipFolder & newClipID & ".jpg"

            ' An empty description defaults to the start time plus the file name with spaces
            ' turned into underscores, passed through stripCharacters. For example, st = 90 and
            ' "My Clip.avi" give "90_My_Clip.avi" before stripping.
            If desc = "" Then
                desc = stripCharacters(st & "_" & Replace(filename, " ", "_"))
            End If

            ' Quotes are removed, and the text is trimmed and cut to its first 255 characters (Mid
            ' is 1-based).
            desc = desc.Replace("'", "")
            desc = desc.Replace("""", "")
            desc = Mid(desc.Trim, 1, 255)

            ' Single quotes in the string values are doubled so they stay inside their SQL
            ' literals.
            ExecSQL("INSERT INTO videoclips (ID, checksum, videoid, description, fullpath, filename, starttime, endtime) VALUES (" & newClipID & "," & "'" & Replace(g_VideoClipvideoProps.checksum, "'", "''") & "'," & g_VideoClipvideoProps.ID & ",'" & desc.Replace("'", "''") & "'," & "'" & g_VideoClipvideoProps.fullpath.Replace("'", "''") & "'," & "'" & g_VideoClipvideoProps.fileName.Replace("'", "''") & "'," & st & "," & et & ")")
            Dim vthumbProps As New vthumbnailProps
            ' Thumbnail size comes from the settings text boxes and is halved unless bookmark
            ' detail is checked; a width of 320 gives 160. Non-numeric text makes the division
            ' throw, which lands in the Catch below.
            vthumbProps.width = frmSettings.txtVidThumbWidth.Text / IIf(frmSettings.chkBookmarkDetail.Checked = True, 1, 2)
            vthumbProps.height = frmSettings.txtVidThumbHeight.Text / IIf(frmSettings.chkBookmarkDetail.Checked = True, 1, 2)
            vthumbProps.starttime = st
            genSnapshotThumb(newClipThumbnail, vthumbProps, False, False)
            ' Marks the parent movie as bookmarked and refreshes its grid row and preview images.
            toggleBookmarkFlag(True, g_VideoClipvideoProps.ID)

            Dim strb As New StringBuilder
            Dim bmk As String = ""
            createBookmarkItem(strb, newClipID, g_VideoClipvideoProps.ID, g_VideoClipvideoProps.fullpath, g_VideoClipvideoProps.fileName, g_VideoClipvideoProps.checksum, st, et, desc, g_VideoClipvideoProps.checksum, False)
            bmk = strb.ToString
            ' Escaped in the same order as in toggleBookmarkFlag, so the generated HTML survives
            ' inside the single-quoted jQuery call.
            bmk = Replace(bmk, "\", "\\")
            bmk = Replace(Replace(bmk, "'", "\'"), """", "\""")
            ' Inserts the item into the isotope container, re-sorts it by start time ascending and
            ' blanks the "no bookmarks" placeholder if present. The script runs in both the main
            ' and the embedded player browsers.
            Dim postjs As String = "var $newItems = $('" & bmk & "'); $('#container').isotope( 'insert', $newItems ); $('#container').isotope({ sortBy : 'starttime', sortAscending : true }); if($('#nobookmarks').length > 0) {document.getElementById('nobookmarks').innerHTML = ''}"
            execJSScript(WebBrowser3, postjs, False)
            execJSScript(frmEmbeddedWMP.WebBrowser3, postjs, False)
            ' Reloads the clip collection so the displayed positions include the new clip.
            reNumberClipDisplay()

        Catch ex As Exception
            ' Any failure ends in this one message. Steps completed before the failure, such as
            ' the inserted row, stay in effect.
            frmEZFPMessageBox.showEZFPMsgBox("Error saving clip!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try

    End Sub

    ''' <summary>
    ''' Refills g_ezfpVideoObject from the database with the query from generateVideoClipSQL(False).
    ''' The play-clips-only processing flag stays raised for the whole reload and is lowered even
    ''' when the query fails, because errors are swallowed.
    ''' </summary>
    Private Sub doRebuildVideoClipCollection()

        g_ezfpVideoObject.Clear()
        frmEmbeddedWMP.processing_playClipsOnlyDataCollection = True

        ' When the player shows with play-clips-only checked, that collection and the player's
        ' start and stop times are reset to 0 before the refill.
        If frmEmbeddedWMP.Visible Then
            If frmEmbeddedWMP.chkPlayClipsOnly.Checked Then
                frmEmbeddedWMP.doClearPlayClipsOnlyCollection()
                playerStartTime = 0
                playerStopTime = 0
            End If
        End If

        Try
            Using connection As New SqlCeConnection
                ' The raw SqlCe connection reuses the store connection string of the entity model,
                ' so both read the same database.
                Dim entities As System.Data.EntityClient.EntityConnection = db.Connection
                connection.ConnectionString = entities.StoreConnection.ConnectionString
                Dim sql As String = ""
                sql = generateVideoClipSQL(False)

                Using cmd As New SqlCeCommand(sql, connection)

                    ' Parameters match generateVideoClipSQL. In checksum mode the all-clips query
                    ' has no parameter, so none is added.
                    If bEZFPChecksum Then
                        If g_VideoClipvideoProps.checksum <> "EZFPSHOWCLIPS" Then
                            cmd.Parameters.Add("@checksum", SqlDbType.NVarChar, 32).Value = g_VideoClipvideoProps.checksum
                        End If
                    Else
                        cmd.Parameters.Add("@videoid", SqlDbType.Int, 4).Value = g_VideoClipvideoProps.ID
                    End If

                    connection.Open()

                    Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                        While rdr.Read()
                            ' Each row is stored with the video fields of g_VideoClipvideoProps
                            ' and only its own id, times and description.
                            addToVideoClipCollection(CInt(rdr("id")),
                                                     g_VideoClipvideoProps.ID,
                                                     g_VideoClipvideoProps.fullpath,
                                                     g_VideoClipvideoProps.fileName,
                                                     g_VideoClipvideoProps.checksum,
                                                     CInt(rdr("starttime")),
                                                     CInt(rdr("endtime")),
                                                     rdr("description").ToString())

                            If frmEmbeddedWMP.Visible Then
                                ' Only clips of the movie loaded in the player are added to the
                                ' play-clips-only list, and only while no playlist is shown.
                                If frmEmbeddedWMP.chkPlayClipsOnly.Checked = True And bShowingPlaylist = False Then
                                    If EZFPGlobalMovieID.Equals(g_VideoClipvideoProps.ID) Then
                                        frmEmbeddedWMP.doAddPlayClipsOnlyObject(g_VideoClipvideoProps.ID, CInt(rdr("id")), CInt(rdr("starttime")), CInt(rdr("endtime")))
                                    End If
                                End If
                            End If
                        End While
                    End Using
                End Using
                connection.Close()
            End Using
        Catch ex As Exception
        End Try

        frmEmbeddedWMP.processing_playClipsOnlyDataCollection = False

    End Sub

    ''' <summary>Videos (by checksum or ID) the all-clips view is restricted to; empty shows every clip.</summary>
    Private g_VideoClipSearchParams As New Dictionary(Of String, videoClipParams)

    ''' <summary>Condition of the all-clips view: the clips of the videos in g_VideoClipSearchParams, else all.</summary>
    Private ReadOnly Property videoClipSearchWhereSQL As String
        Get
            If g_VideoClipSearchParams.Count = 0 Then Return "1 = 1"
            ' Produces an IN list over checksums or video IDs. Two checksums a and b give
            ' v.checksum IN ('a','b').
            Return If(bEZFPChecksum, "v.checksum", "v.videoid") & " IN ('" & concatenateVideoClipSearchParams() & "')"
        End Get
    End Property

    ''' <summary>
    ''' Joins the values with "','"; the caller supplies the outer quotes.
    ''' </summary>
    Private Function concatenateVideoClipSearchParams() As String
        Dim strb As New StringBuilder
        For Each pair As KeyValuePair(Of String, videoClipParams) In g_VideoClipSearchParams
            If strb.Length > 0 Then strb.Append("','")
            If bEZFPChecksum Then strb.Append(pair.Value.checksum)
            If Not bEZFPChecksum Then strb.Append(pair.Value.ID)
        Next
        Return strb.ToString
    End Function

    ''' <summary>
    ''' In the all-clips view this returns the joined query filtered by videoClipSearchWhereSQL and
    ''' ordered by description. Otherwise, or when clipsonly is True, it returns one video's clips
    ''' ordered by start time.
    ''' </summary>
    Public Function generateVideoClipSQL(Optional ByVal clipsonly As Boolean = False) As String

        Dim sql As String = ""

        If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" And Not clipsonly Then
            sql = "SELECT v.*, m.fullpath as vfullpath, m.filename as vfilename FROM videoclips v INNER JOIN movies m ON v.videoid = m.id WHERE " & videoClipSearchWhereSQL & " order by v.description"
        Else
            sql = "SELECT * FROM videoclips WHERE " & If(bEZFPChecksum, "checksum = @checksum", "videoid = @videoid") & " order by starttime asc"
        End If

        Return sql

    End Function

    ''' <summary>
    ''' After reloading, writes each clip's 1-based position, in the order of
    ''' g_ezfpVideoObject.Values, into element itmplay&lt;clipid&gt;_cnt in both browsers. The third
    ''' clip with id 42 sets itmplay42_cnt to 3; script errors are ignored.
    ''' </summary>
    Private Sub reNumberClipDisplay()

        doRebuildVideoClipCollection()

        Try
            For i As Integer = 0 To g_ezfpVideoObject.Count - 1
                Dim elem As String = "itmplay"
                Dim elementID As String
                Dim clipObject As ezfpVideoObject = g_ezfpVideoObject.Values(i)
                elementID = elem & clipObject.clipid.ToString
                execJSScript(WebBrowser3, "document.getElementById('" & elementID & "_cnt').innerHTML = '" & (i + 1) & "'", False)
                execJSScript(frmEmbeddedWMP.WebBrowser3, "document.getElementById('" & elementID & "_cnt').innerHTML = '" & (i + 1) & "'", False)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Counts clips by checksum whatever the bEZFPChecksum setting, and returns 0 if the query
    ''' fails.
    ''' </summary>
    Private Function getTotalChapterCount(ByVal checksum As String) As Integer
        Dim ret As Integer = 0

        Dim vidconn As New SqlCeConnection
        Dim ent As System.Data.EntityClient.EntityConnection = db.Connection
        vidconn.ConnectionString = ent.StoreConnection.ConnectionString

        Try
            Dim cmd As New SqlCeCommand("SELECT count(*) FROM videoclips WHERE checksum = @checksum", vidconn)
            cmd.Parameters.AddWithValue("@checksum", checksum)
            vidconn.Open()
            ret = CInt(cmd.ExecuteScalar)
        Catch ex As Exception
        End Try

        vidconn.Close()
        vidconn.Dispose()

        Return ret
    End Function

    ''' <summary>
    ''' Empties the clip collection and sets the selected and playing clip keys to -1.
    ''' </summary>
    Private Sub doResetVideoClipObject()
        g_ezfpVideoObject.Clear()
        selectedVideoClipKey = -1
        playingVideoClipKey = -1
    End Sub

    ''' <summary>
    ''' During history navigation the clips page is generated directly. Otherwise key 21 is stored
    ''' and tmrNavMovies performs the navigation on its tick.
    ''' </summary>
    Public Sub doRaiseVideoClipsPageEvent()
        If gIsNavigationHistoryEvent Then
            doGenerateVideoClipsPage(False, False)
            Exit Sub
        End If

        ezfpVideoNavigationData.key = 21
        tmrNavMovies.Enabled = True
    End Sub

End Class
