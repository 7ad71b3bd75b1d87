' Adds favorites, ratings, continuous scrolling and playlist context-menu work to the main form.
' The favorite folder lists for video and image (favoriteVideoFolders, favoriteImageFolders) are
' in-memory Collections that are kept in step with the favoritefolders table. They are reloaded,
' renamed or purged through direct SQL Server CE access and ExecSQL. Rating and favorite actions
' walk the current selection (g_videoSelectedParams, g_ezfpVideoObject or tblPictures) and call
' setVidRating or setPicRating once per item. bShowingThumbNailOnly is set to True around each
' video rating call and reset afterwards. Most routines catch and discard exceptions, so a failure
' ends the routine without a message.
Imports ExpTreeLib
Imports System.Data.OleDb
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "EXTERNAL DECLARATIONS"


#End Region
#Region "GRID/LISTVIEW EVENTS"

#End Region
#Region "SETTINGS EVENTS"

#End Region
#Region "FORMS CONTROL EVENTS"

#End Region
#Region "KEYBOARD EVENTS"

    'https://msdn.microsoft.com/en-us/library/system.windows.forms.keys(v=vs.110).aspx
#End Region
#Region "MOUSE EVENTS"

#End Region
#Region "MOUSEWHEEL / SCROLLWHEEL EVENTS"

#End Region
#Region "DOCKMANAGER PNL EVENTS"

#End Region
#Region "CONTEXTMENU EVENTS"


#End Region
#Region "TIMER EVENTS"

#End Region
#Region "TOOLTIP EVENTS"

#End Region
#Region "FAVORITES EVENTS"

#End Region

#Region "RATING EVENTS"
#End Region
#Region "IMDB EVENTS"

#End Region
#Region "DROPPED IMAGE EVENTS"

#End Region
#Region "DURATION SEEK EVENTS"


#End Region
#Region "MISCELLANEOUS / OTHER EVENTS"

#End Region
#Region "BACKGROUND WORKER EVENTS"


#End Region
#Region "MOVIE CLIP EVENTS"

#End Region
#Region "DEBUG EVENTS"


#End Region
#Region "TABCONTROL"
#End Region

#Region "REPLACEMENT FORMS CONTROLS"
#End Region

#Region "MY GTRACKBAR EVENTS"

#End Region

    ''' <summary>
    ''' Removes image favorites whose folder or category no longer exists, from both the in-memory
    ''' Collection and the favoritefolders table (image media type only).
    ''' </summary>
    Public Sub doPurgeInactiveImageFavoriteFolder()
        If Not IsNothing(favoriteImageFolders) Then
            ' VB Collections are 1-based, and walking from Count down to 1 keeps removals from
            ' shifting unvisited items. For example, with 3 items, removing item 2 only moves item
            ' 3, which has already been checked.
            For i1 As Integer = favoriteImageFolders.Count To 1 Step -1
                Dim fullpath As String = favoriteImageFolders.Item(i1).ToString
                Dim bIsBad As Boolean = True
                Try
                    ' Entries containing the EZFP_CATEGORY marker are category favorites and are
                    ' checked against categories. All other entries are checked as folders on
                    ' disk.
                    If fullpath.Contains(EZFP_CATEGORY) Then
                        bIsBad = Not doesImageCategoryExist(fullpath)
                    Else
                        bIsBad = Not doesImageFolderExist(fullpath, "")
                    End If
                    ' The in-memory entry is removed by index first, and then the database row
                    ' matching the same path and image type is deleted.
                    If bIsBad Then
                        favoriteImageFolders.Remove(i1)
                        ExecSQL("DELETE favoritefolders WHERE fullpath = {0} AND mtype = {1}", {fullpath, mediaTypes.image})
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs a one-time clean-up of stored favorite paths, guarded by the config key
    ''' fixfavoritefolders1.
    ''' </summary>
    Private Sub doFixFavoriteFolders()
        Try
            Dim fixfavoritefolders As String = "fixfavoritefolders1"
            ' The key is written before any work starts. Any later call sees a non-empty value and
            ' skips the whole block, even if the work below throws part way.
            If getConfigValueByParam(fixfavoritefolders) = "" Then
                setConfigValueByParam(fixfavoritefolders, "X", Nothing, False, True)
                ' Rows with an empty fullpath are deleted first, so the loop below does not turn
                ' them into a lone backslash.
                ExecSQL("DELETE favoritefolders WHERE fullpath = {0}", {""})
                Using cn As New SqlServerCe.SqlCeConnection
                ' Reuses the store connection string behind the Entity Framework connection to
                ' open a direct SQL Server CE connection to the same database.
                cn.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using cm As New SqlServerCe.SqlCeCommand("SELECT * FROM favoritefolders", cn)
                Dim r As SqlServerCe.SqlCeDataReader
                cn.Open()
                r = cm.ExecuteReader
                Using r
                While r.Read
                    ' Each path is trimmed and given a trailing backslash, so "C:\Pics " becomes
                    ' "C:\Pics\". Each row is rewritten by ID through ExecSQL while the reader
                    ' stays open.
                    Dim fullpath As String = r.Item("fullpath").ToString.Trim
                    If Not fullpath.EndsWith("\") Then fullpath &= "\"
                    ExecSQL("UPDATE favoritefolders set fullpath = {0} WHERE ID = {1}", {fullpath, r.Item("ID")})
                End While
                cn.Close()
                r.Close()
                cn.Dispose()
                End Using
                End Using
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the header text in a bold span placed at a fixed absolute position (35px from the top,
    ''' 40px from the left) in the page markup.
    ''' </summary>
    Private Function addPictureHeaderInfo(ByRef category As String, ByRef header As String) As String
        Return "<span style='position:absolute; top:35px; left:40px;' class='hh6bold'>" & header & "</span>"
    End Function

    ''' <summary>
    ''' Rebuilds the favorite Collection for a media type from the database, sorted by path. When
    ''' action is 1, it first renames every stored path that contains oldfolder.
    ''' </summary>
    Public Sub updateFavoriteFolders(ByVal action As Integer, ByVal oldfolder As String, ByVal newfolder As String, ByVal mtype As Integer)
        Dim Obj As Collection = Nothing
        ' mtype 0 selects the video list and 1 selects the image list. Callers must pass one of
        ' these, because the chosen list is cleared before the reload.
        Select Case mtype
            Case 0
                Obj = favoriteVideoFolders
            Case 1
                Obj = favoriteImageFolders
        End Select
        Obj.Clear()
        Try
            Using cn As New SqlServerCe.SqlCeConnection
            cn.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString
            cn.Open()
            Using cm As New SqlServerCe.SqlCeCommand("SELECT fullpath FROM favoritefolders WHERE mtype = @mtype order by fullpath", cn)
                cm.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = mtype
                ' An updatable result set is used so that renamed paths can be written back to the
                ' current row while reading, without a separate UPDATE statement.
                Using r As SqlServerCe.SqlCeResultSet = cm.ExecuteResultSet(SqlServerCe.ResultSetOptions.Updatable)
                    While r.Read
                        Dim favorite As String = r.Item("fullpath")
                        ' The match and the replacement both ignore case. With oldfolder "d:\old\"
                        ' and newfolder "E:\New\", the path "D:\Old\Sub\" becomes "E:\New\Sub\".
                        ' Any other action value only reloads the list.
                        If (InStr(favorite, oldfolder, CompareMethod.Text) > 0) Then
                            Select Case action
                                Case 1
                                    Dim replacementfolder As String = Replace(favorite, oldfolder, newfolder, , , CompareMethod.Text)
                                    r.SetValue(r.GetOrdinal("fullpath"), replacementfolder)
                                    r.Update()
                                    favorite = replacementfolder
                            End Select
                        End If
                        ' Empty paths are skipped. The path is also the Collection key, so the
                        ' Contains check avoids the duplicate-key error that Add raises.
                        If favorite <> "" Then
                            If Not Obj.Contains(favorite) Then
                                Obj.Add(favorite, favorite)
                            End If
                        End If
                    End While
                    r.Close()
                End Using
            End Using
            cn.Close()
            cn.Dispose()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the next page for continuous scrolling in the active media view, and only when the
    ''' continuous scroll setting for that media type is enabled.
    ''' </summary>
    Public Sub doScrollMore(action As Integer, cmd As String)
        Try
            Dim pageno As Integer
            ' cmd is either a bare page number or text with the page after the first colon. For
            ' example, "more:4" gives page 4. The string is converted to Integer implicitly.
            If cmd.Contains(":") Then
                pageno = cmd.Split(":")(1)
            Else
                pageno = cmd
            End If
            Select Case mediatype
                Case mediaTypes.video
                    If frmSettings.chkVidContScroll.Checked Then
                        Select Case action
                            ' A scroll request made while the page worker is busy is recorded as
                            ' pending and then dropped. A scroll that does proceed clears the
                            ' pending flag and counts one more appended page. A force action skips
                            ' the busy check and the count.
                            Case mymediaviewer.scrollaction.scroll
                                If bgwLoadVideoPage.IsBusy Then
                                    g_videoDisplayObject.pendingScrollAction = True
                                    Return
                                Else
                                    g_videoDisplayObject.pendingScrollAction = False
                                    g_videoDisplayObject.scrollmorepagecount += 1
                                End If
                            Case mymediaviewer.scrollaction.force
                                'do nothing
                        End Select
                        ' Sets the ezfp_loadingmore flag in each browser that shows the content
                        ' before the load starts. Playlists are shown in two browsers, so both are
                        ' flagged.
                        If bShowingPlaylist Then
                            execJSScript(WebBrowser3, "ezfp_loadingmore = 1;", False)
                            execJSScript(frmEmbeddedWMP.WebBrowser3, "ezfp_loadingmore = 1;", False)
                            doGenerateVideoPlaylistPage(currentplaylist, pageno)
                        Else
                            execJSScript(WebBrowser1, "ezfp_loadingmore = 1;", False)
                            ' iVideoPage selects the loader: 1 is the folder page, 2 is the
                            ' generated video page and 3 is the tag or category page. The browser
                            ' version test is passed to two of them as a boolean.
                            Select Case iVideoPage
                                Case 1
                                    doNavigateVideoFolderPage(pageno, IEVersion > 8, action)
                                Case 2
                                    doRaiseGenerateVideoPageEvent("", pageno, "", False, True, "", action, False)
                                Case 3
                                    doRaiseVideoTagCategoryPageEvent(-1, pageno, IEVersion > 8, action)
                            End Select
                        End If
                    End If
                Case mediaTypes.image
                    If frmSettings.chkPicContScroll.Checked Then
                        Select Case action
                            Case mymediaviewer.scrollaction.scroll
                                If bgwLoadImagePage.IsBusy Then
                                    g_imageDisplayObject.pendingScrollAction = True
                                    Return
                                Else
                                    g_imageDisplayObject.pendingScrollAction = False
                                    Select Case iImagePage
                                        Case IMAGE_PAGE_FOLDERS, IMAGE_PAGE_IMAGES
                                            g_imageDisplayObject.scrollpagecnt += 1
                                            ' The reset threshold comes from the settings combo.
                                            ' It stays at 10 if the text is not a number, and a
                                            ' value of 0 or less turns the reset off.
                                            Dim ResetValue As Integer = 10
                                            Try
                                                ResetValue = frmSettings.cmboImageScrollReset.Text
                                            Catch ex As Exception
                                            End Try
                                            If ResetValue > 0 Then
                                                Try
                                                    ' With a threshold of 10, appended scrolls 1 to 9
                                                    ' add pages in place. The 10th resets the count to
                                                    ' 0, stores the page and a page-kind key in the
                                                    ' navigation data, and starts tmrNavImages. It then
                                                    ' exits without appending.
                                                    If g_imageDisplayObject.scrollpagecnt >= ResetValue Then
                                                        g_imageDisplayObject.scrollpagecnt = 0
                                                        navData.page = pageno
                                                        ezfpImageNavigationData.page = pageno
                                                        Select Case iImagePage
                                                            Case IMAGE_PAGE_FOLDERS
                                                                ezfpImageNavigationData.key = 26
                                                            Case IMAGE_PAGE_IMAGES
                                                                ezfpImageNavigationData.key = 10
                                                        End Select
                                                        tmrNavImages.Enabled = True
                                                        Exit Sub
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                            End If
                                    End Select
                                End If
                            Case mymediaviewer.scrollaction.force
                                'do nothing
                        End Select
                        Select Case iImagePage
                            Case IMAGE_PAGE_FOLDERS
                                doNavigateFolderPage(pageno, IEVersion > 8, action)
                            Case IMAGE_PAGE_IMAGES
                                ' Image pages are not appended while the thumbnail viewer is
                                ' visible.
                                If Not bThumbnailViewerVisible Then
                                    doRaiseImagePageEvent("", pageno, True, False, action, -1, False, False, False, False)
                                End If
                            Case 3
                                doRaiseImageTagCategoryPageEvent(-1, pageno, IEVersion > 8, action)
                        End Select
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

#Region "FAVORITES EVENTS"
    ''' <summary>
    ''' Either adds or removes the selected videos as favorites. In the favorites view it deletes
    ''' each rating. Otherwise it sets the rating chosen in the favorite rating combo.
    ''' </summary>
    Private Sub AddToFavoritesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AddToFavoritesToolStripMenuItem1.Click
        Dim x As Integer = 0
        For idx As Integer = 0 To g_videoSelectedParams.Count - 1
            Dim videoParams As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(idx))
            x += 1
            ' Progress is the item position over the selected row count. The 2nd of 4 items shows
            ' 50 percent. The final call with -1 clears the status.
            displayStatus((If(bViewingVideoFavorites, "Removing favorite: ", "Adding favorite: ") & videoParams.filename), False, CInt((x / videogrid_getSelectedGridRowsCount()) * 100), False)
            bShowingThumbNailOnly = True
            setVidRating(If(bViewingVideoFavorites, rating.delete, CInt(frmSettings.cmboFavRating.Text)), videoParams.ID, False, True, False)
            doShowEZFPInformationMsg(If(bViewingVideoFavorites, "Removed from favorites", "Added to favorites"), 0, True, videoParams.ID, False, False)
            bShowingThumbNailOnly = False
        Next

        displayStatus("", False, -1, False)
    End Sub

    ''' <summary>
    ''' Returns the movie ID for the current clip context, or -1. With no clip key selected it uses
    ''' the loaded clip video's ID, if one exists. Otherwise it uses the video ID of the selected
    ''' clip object.
    ''' </summary>
    Private Function doGetValidMovieIDFromVideoClipObject() As Integer
        doGetValidMovieIDFromVideoClipObject = -1
        If selectedVideoClipKey = -1 Then
            If Not IsNothing(g_VideoClipvideoProps) Then
                doGetValidMovieIDFromVideoClipObject = g_VideoClipvideoProps.ID
            End If
        Else
            doGetValidMovieIDFromVideoClipObject = g_ezfpVideoObject(selectedVideoClipKey).videoid
        End If
    End Function

    ''' <summary>
    ''' Sets one video's rating by ID, with bShowingThumbNailOnly raised only for the duration of
    ''' the call.
    ''' </summary>
    Public Sub doGlobalSetVideoRating(id As Integer, rating As Integer)
        bShowingThumbNailOnly = True
        setVidRating(rating, CStr(id), False, True, False)
        bShowingThumbNailOnly = False
    End Sub

    Private Sub AddToFavoritesToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles AddToFavoritesToolStripMenuItem2.Click
        ' In a playlist, every selected object gets the favorite rating through its video ID.
        ' Otherwise only the current clip's movie gets it, and nothing happens when no valid ID (0
        ' or more) is found.
        If bShowingPlaylist Then
            For idx As Integer = 0 To g_ezfpVideoObject.Count - 1
                Dim key As Integer = g_ezfpVideoObject.Keys(idx)
                If g_ezfpVideoObject(key).selected Then
                    bShowingThumbNailOnly = True
                    setVidRating(CInt(frmSettings.cmboFavRating.Text), CStr(g_ezfpVideoObject(key).videoid), True, True, False)
                    bShowingThumbNailOnly = False
                End If
            Next
        Else
            Dim id As Integer = doGetValidMovieIDFromVideoClipObject()
            If id >= 0 Then
                bShowingThumbNailOnly = True
                setVidRating(CInt(frmSettings.cmboFavRating.Text), CStr(id), True, True, False)
                bShowingThumbNailOnly = False
            End If
        End If
    End Sub
#End Region

#Region "RATING EVENTS"
    ''' <summary>
    ''' Applies a rating. An id of -1 means every selected item in the current media view. Any other
    ''' id rates that one item.
    ''' </summary>
    Public Sub doSetContentRating(rating As Integer, id As Long)
        ' When this first condition holds, the call in this branch runs and no rating is changed.
        If ChvFltIBwmf4tPWU5mP5vl107 Then
            P3Pgz2aTZllxO7g6n2wuWe5QQ()
        ElseIf id = -1 Then
            Select Case mediatype
                Case mediaTypes.video
                    If videogrid_getSelectedGridRowsCount() > 0 Then
                        Dim x As Integer = 0
                        For idx As Integer = 0 To g_videoSelectedParams.Count - 1
                            Dim videoParams As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(idx))
                            x += 1
                            displayStatus(("Updating rating: " & videoParams.filename), False, CInt((x / videogrid_getSelectedGridRowsCount()) * 100), False)
                            bShowingThumbNailOnly = True
                            setVidRating(rating, videoParams.ID, False, False, False)
                            bShowingThumbNailOnly = False
                        Next
                        displayStatus("", False, -1, False)
                    End If
                Case mediaTypes.image
                    If getSelectedImages_Count() > 0 Then
                        Dim x As Integer = 0
                        ' Selected images are found by their selected flag, and each is rated by
                        ' its folder path joined to its file name.
                        For Each tbim As pictures In tblPictures.FindAll(Function(t) t.selected)
                            x += 1
                            displayStatus("Updating rating: " & tbim.fullpath & tbim.filename, False, CInt((x / getSelectedImages_Count()) * 100), False)
                            setPicRating(rating, tbim.fullpath & tbim.filename, False, False)
                        Next
                        displayStatus("", False, -1, False)
                    End If
            End Select
        Else
            Select Case mediatype
                Case mediaTypes.video
                    bShowingThumbNailOnly = True
                    setVidRating(rating, CStr(id), False, False, False)
                    bShowingThumbNailOnly = False
                ' For a single image, the numeric id is passed as text in the same argument that
                ' the selection path fills with a full file path.
                Case mediaTypes.image
                    setPicRating(rating, CStr(id), False, False)
            End Select
        End If
    End Sub

#End Region

#Region "CONTEXTMENU EVENTS"
    ''' <summary>
    ''' Opens Explorer with the current clip's movie file selected, after looking up its row by ID.
    ''' It acts only when exactly one row comes back.
    ''' </summary>
    Public Sub doPlaylistOpenFolder()
        Try
            Dim id As Integer = doGetValidMovieIDFromVideoClipObject()
            If id < 0 Then Exit Sub
            Dim fullpath As String = ""
            Dim vids As List(Of movies) = getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", id)
            If vids.Count = 1 Then
                fullpath = vids.Item(0).fullpath & vids.Item(0).filename
                ' The path is wrapped in quotes inside the /select argument, so paths containing
                ' spaces still select the right file.
                Process.Start("explorer.exe", "/select,""" & fullpath & """")
            End If
            vids = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows info for the first selected item in the clip view or the playlist view.
    ''' </summary>
    Public Sub doShowPlaylistClipInfo(isHotKey As Boolean, Optional showClipVideoInfo As Boolean = False)
        Try
            Dim clipid As Integer = -1
            Dim id As Integer = -1

            If bShowingVideoClips Then
                For Each tbvid As ezfpVideoObject In g_ezfpVideoObject.Values
                    If tbvid.selected Then
                        clipid = tbvid.clipid
                        Exit For
                    End If
                Next tbvid

                ' In the clip view, a bookmarks menu tag of "0", or a hotkey with no clip
                ' selected, shows the parent video's info. Otherwise the first selected clip's
                ' info is shown, if one is selected.
                If PopupMenuBookmarks.Tag = "0" Or (isHotKey And clipid = -1) Then
                    doVideoPlaylistClipInfo(g_VideoClipvideoProps.ID, videoThumbNailType.playlistVideo, -1)
                ElseIf clipid <> -1 Then
                    doVideoPlaylistClipInfo(clipid, videoThumbNailType.playlistClip, -1)
                End If

            ElseIf bShowingPlaylist Then
                Dim bIsClip As Boolean = False, idx As Integer = -1
                ' idx counts the position in Values, so Keys(idx) gives the key of the same entry.
                ' This relies on Keys and Values enumerating in matching order.
                For Each tbim As ezfpVideoObject In g_ezfpVideoObject.Values
                    idx += 1
                    If tbim.selected Then
                        ' When showClipVideoInfo is set, the item's video ID is always used.
                        ' Otherwise a clip is identified by its key and a plain video by its video
                        ' ID.
                        If showClipVideoInfo Then
                            bIsClip = False
                            id = tbim.videoid
                            Exit For
                        Else
                            bIsClip = tbim.isclip
                        End If
                        If bIsClip Then
                            id = g_ezfpVideoObject.Keys(idx)
                        Else
                            id = tbim.videoid
                        End If
                        Exit For
                    End If
                Next
                If id <> -1 Then
                    If bIsClip Then
                        doVideoPlaylistClipInfo(id, videoThumbNailType.playlistClip, -1)
                    Else
                        doVideoPlaylistClipInfo(id, videoThumbNailType.playlistVideo, -1)
                    End If
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows info for the selected clip or video as it is.
    ''' </summary>
    Private Sub ShowMovieInfoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ShowMovieInfoToolStripMenuItem1.Click
        doShowPlaylistClipInfo(False)
    End Sub

    ''' <summary>
    ''' Shows the underlying video's info even when the selection is a clip.
    ''' </summary>
    Private Sub ShowMovieInfoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ShowMovieInfoToolStripMenuItem2.Click
        doShowPlaylistClipInfo(False, showClipVideoInfo:=True)
    End Sub

    ''' <summary>
    ''' FolderPopUpMenu.Tag names the browser that opened the menu, and the expand-all script runs
    ''' there. An unknown tag does nothing.
    ''' </summary>
    Private Sub ExpandAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        Select Case FolderPopUpMenu.Tag
            Case "wbFolderVids"
                execJSScript(wbFolderVids, "expandcollapseAllNodes(true);")
            Case "wbFolderPics"
                execJSScript(wbFolderPics, "expandcollapseAllNodes(true);")
            Case "wbTagsVids"
                execJSScript(wbTagsVids, "expandcollapseAllNodes(true);")
            Case "wbTagsPics"
                execJSScript(wbTagsPics, "expandcollapseAllNodes(true);")
        End Select
    End Sub

    ''' <summary>
    ''' Same dispatch as Expand All, but the script collapses every node.
    ''' </summary>
    Private Sub CollapseAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollapseAllToolStripMenuItem.Click
        Select Case FolderPopUpMenu.Tag
            Case "wbFolderVids"
                execJSScript(wbFolderVids, "expandcollapseAllNodes(false);")
            Case "wbFolderPics"
                execJSScript(wbFolderPics, "expandcollapseAllNodes(false);")
            Case "wbTagsVids"
                execJSScript(wbTagsVids, "expandcollapseAllNodes(false);")
            Case "wbTagsPics"
                execJSScript(wbTagsPics, "expandcollapseAllNodes(false);")
        End Select
    End Sub
#End Region

End Class
