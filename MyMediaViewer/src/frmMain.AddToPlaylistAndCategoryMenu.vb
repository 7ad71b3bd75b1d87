' Adds videos and clips to named playlists stored in the videoplaylists table, and rebuilds the
' HTML menus for playlists, tags and image breadcrumbs inside the form's browser controls. Menu
' click handlers call addVideoToPlaylist, which picks a helper by the current view (clips, a
' playlist, or videos by category, folder or movie grid). Each helper loads an item into the
' shared g_VideoClipvideoProps with populateVideoClipObject and then calls addItemToPlaylist,
' which reads that shared object. addItemToPlaylist skips rows already present and calls
' insertVideoPlaylist, which writes the row and patches the playlist labels already on screen.
' Menus are rebuilt by escaping generated HTML into a JavaScript string literal and assigning it
' to a container's innerHTML.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports ExpTreeLib
Imports System.Data.SqlServerCe
Imports System.Security.Permissions
Imports System.Text
Imports System.Data.Entity
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices.ComTypes
Imports System.Media
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Net
Imports System.Web
Imports System.Text.Encoding
Imports HtmlAgilityPack.HtmlDocument
Imports System.Runtime.CompilerServices
Imports SharpCompress
Imports Microsoft.WindowsAPICodePack.Shell
Imports Newtonsoft.Json
Imports System.Globalization.CultureInfo


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen



#Region "videoplaylists"
    ''' <summary>
    ''' Returns False without adding anything when page 0 (categories) or page 1 (folders) has
    ''' nothing selected, or the database has no records. Otherwise it returns True, even when the
    ''' query finds no videos.
    ''' </summary>
    Private Function addAllMoviesForSelectedFoldersAndCategoriesToPlaylist(ByRef playlist As String, Optional bisnew As Boolean = False) As Boolean
        Dim Addallmovies_forselected_categoriesfolders As Boolean = False
        If iVideoPage = 0 Then
            If g_selectedVideoCategories.Count = 0 Then Return Addallmovies_forselected_categoriesfolders
        ElseIf iVideoPage = 1 Then
            If g_selectedVideoFolders.Count = 0 Then Return Addallmovies_forselected_categoriesfolders
        End If
        If bGlobalDBNoRecords = True Then showNoRecordsMessage() : Return Addallmovies_forselected_categoriesfolders

        Dim bHideEmbeddedVideo As Boolean = False
        Dim allmovies As List(Of movies) = Nothing
        Dim counter As Integer = 0

        ' Page 0 queries by the selected categories. Any other page value queries by the selected
        ' folders.
        allmovies = If(iVideoPage = 0, doGetAllVideosForSelectedCategories(), doGetAllVideosForSelectedFolders())
        If Not IsNothing(allmovies) AndAlso allmovies.Count > 0 Then
            For counter = 0 To allmovies.Count - 1
                ' This is a new local with the same name as the dictionary that
                ' addAllSelectedMoviesToPlaylist reads, so that dictionary is not touched here.
                ' idx is -1 because the video does not come from a grid row.
                Dim g_videoSelectedParams As New videoSelectedParams
                g_videoSelectedParams.idx = -1
                g_videoSelectedParams.ID = allmovies(counter).ID
                g_videoSelectedParams.filename = allmovies(counter).filename
                g_videoSelectedParams.fullpath = allmovies(counter).fullpath
                g_videoSelectedParams.checksum = If(IsNothing(allmovies(counter).checksum), "", allmovies(counter).checksum)

                ' The progress percentage is (counter+1)/Count*100 rounded by CInt. For example,
                ' item 3 of 12 gives 25 and item 1 of 3 gives 33.
                displayStatus("Adding (" & counter + 1 & " of " & allmovies.Count & ") '" & g_videoSelectedParams.filename & "'...", False, CInt((counter + 1) / allmovies.Count * 100), False)
                Dim checksum As String = If(IsNothing(g_videoSelectedParams.checksum), "", g_videoSelectedParams.checksum)
                ' A checksum is calculated only when none is stored and checksum mode is on. The
                ' result is used for the playlist row, but here it is not written back to the
                ' grid.
                If checksum = "" And bEZFPChecksum = True Then
                    ' The embedded player is hidden while the checksum is calculated. The flag
                    ' records this so the player can be shown again after the loop. DoEvents lets
                    ' the form repaint.
                    If frmEmbeddedWMP.Visible Then bHideEmbeddedVideo = True : frmEmbeddedWMP.Visible = False : DoEvents(False)
                    DoEvents(False)
                    checksum = calculateAndSetCheckSum(g_videoSelectedParams.ID, g_videoSelectedParams.fullpath, g_videoSelectedParams.filename, "movies", False, False)
                End If
                ' This must run before addItemToPlaylist, because that method takes the ID and
                ' checksum from g_VideoClipvideoProps. A clipID of -1 marks a whole video, which
                ' is stored as bookmarkid 0.
                populateVideoClipObject(g_videoSelectedParams.ID, checksum, g_videoSelectedParams.fullpath, g_videoSelectedParams.filename)
                addItemToPlaylist(playlist, g_VideoClipvideoProps.ID, -1)
            Next
            ' A single summary message is shown after the loop, instead of one message per item.
            doShowEZFPInformationMsg("" & allmovies.Count & " videos added to playlist " & playlist, 0, False, "", False, False)
        End If
        Addallmovies_forselected_categoriesfolders = True
        displayStatus("", False, -1, False)
        If bHideEmbeddedVideo = True Then
            frmEmbeddedWMP.Visible = True
            DoEvents(False)
        End If

        Return Addallmovies_forselected_categoriesfolders
    End Function

    ''' <summary>
    ''' Works from the movie grid selection held in the g_videoSelectedParams dictionary, read by
    ''' position through Keys(counter). Returns False when no grid rows are selected or the database
    ''' has no records.
    ''' </summary>
    Private Function addAllSelectedMoviesToPlaylist(ByRef playlist As String, Optional bisnew As Boolean = False) As Boolean
        Dim Addallmovies_to_playlist As Boolean = False
        If videogrid_getSelectedGridRowsCount() = 0 Then Return Addallmovies_to_playlist
        If bGlobalDBNoRecords = True Then showNoRecordsMessage() : Return Addallmovies_to_playlist

        Dim bHideEmbeddedVideo As Boolean = False
        Dim counter As Integer = 0

        For counter = 0 To g_videoSelectedParams.Count - 1
            With g_videoSelectedParams(g_videoSelectedParams.Keys(counter))
                ' The progress text and percentage use the grid's selected-row count as the total,
                ' not the dictionary count.
                displayStatus("Adding (" & counter + 1 & " of " & videogrid_getSelectedGridRowsCount() & ") '" & .filename & "'...", False, CInt((counter + 1) / videogrid_getSelectedGridRowsCount() * 100), False)
                Dim checksum As String = If(IsNothing(.checksum), "", .checksum)
                If checksum = "" And bEZFPChecksum = True Then
                    If frmEmbeddedWMP.Visible Then bHideEmbeddedVideo = True : frmEmbeddedWMP.Visible = False : DoEvents(False)
                    DoEvents(False)
                    checksum = calculateAndSetCheckSum(.ID, .fullpath, .filename, "movies", False, False)
                    ' The new checksum is written back to the grid row so the same video is not
                    ' hashed again later.
                    videogrid_doUpdateData(.ID, .idx, "checksum", checksum)
                End If
                populateVideoClipObject(.ID, checksum, .fullpath, .filename)
                addItemToPlaylist(playlist, g_VideoClipvideoProps.ID, -1)
                ' Unlike the category and folder path, a message is shown for each added video,
                ' tied to that video's ID.
                doShowEZFPInformationMsg("Added to playlist " & playlist & "", 0, True, g_VideoClipvideoProps.ID, False, False)
            End With
        Next
        Addallmovies_to_playlist = True
        displayStatus("", False, -1, False)
        If bHideEmbeddedVideo = True Then
            frmEmbeddedWMP.Visible = True
            DoEvents(False)
        End If

        Return Addallmovies_to_playlist
    End Function

    ''' <summary>
    ''' The pair (movieID, clipID) selects one of three modes. (id, -1) adds a whole video as
    ''' bookmarkid 0. (-1, -1) adds every entry in g_ezfpVideoObject. Any other pair adds that exact
    ''' video and clip. A row is inserted only when a count query finds no match. Single quotes are
    ''' doubled so the playlist name fits in the SQL literal.
    ''' </summary>
    Private Sub addItemToPlaylist(ByRef playlist As String, movieID As Integer, clipID As Integer)
        If bGlobalDBNoRecords = True Then showNoRecordsMessage() : Return
        If movieID <> -1 And clipID = -1 Then 'playlist item is not a clip
            clipID = 0
            ' In checksum mode a duplicate is matched by checksum, so the same file stored under
            ' another video ID counts as already present. Otherwise it is matched by video ID.
            If bEZFPChecksum = True And g_VideoClipvideoProps.checksum.Length > 0 Then
                Dim playlistItemCount As Integer = getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist, "'", "''") & "' AND checksum = '" & Replace(g_VideoClipvideoProps.checksum, "'", "''") & "' AND bookmarkid = 0")
                If playlistItemCount > 0 Then
                    Return
                End If
            Else
                Dim playlistItemCount As Integer = getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist, "'", "''") & "' AND videoid = " & g_VideoClipvideoProps.ID & " AND bookmarkid = 0")
                If playlistItemCount > 0 Then
                    Return
                End If
            End If
        ElseIf movieID = -1 And clipID = -1 Then 'add all clips shown that are not yet in this playlist
            ' Every entry is checked, whatever its selected flag. Each entry is skipped if its
            ' videoid and clipid pair is already in the playlist.
            For Each vidObject In g_ezfpVideoObject
                clipID = vidObject.Value.clipid
                Dim playlistItemCount As Integer = getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist, "'", "''") & "' AND videoid = " & vidObject.Value.videoid & " AND bookmarkid = " & clipID & "")
                If playlistItemCount = 0 Then
                    Dim videoplaylistid As Integer = getNextPlaylistId(False)
                    ' When g_VideoClipvideoProps.checksum holds EZFPSHOWCLIPS, the video fields
                    ' come from the clip's parent video through getVideoClipInfoByClipId, using
                    ' the first row returned.
                    If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                        Dim clipmovieProps As List(Of movies) = getVideoClipInfoByClipId(clipID)
                        insertVideoPlaylist(videoplaylistid, clipID, clipmovieProps(0).ID, clipmovieProps(0).checksum, clipmovieProps(0).fullpath, clipmovieProps(0).filename, playlist, getNextVideoPlaylistPosition(playlist))
                    Else
                        insertVideoPlaylist(videoplaylistid, clipID, g_VideoClipvideoProps.ID, g_VideoClipvideoProps.checksum, g_VideoClipvideoProps.fullpath, g_VideoClipvideoProps.fileName, playlist, getNextVideoPlaylistPosition(playlist))
                    End If
                End If
            Next
            ' The menu is rebuilt once after the whole batch. The Return keeps the single-insert
            ' code below from running as well.
            InitPlaylists()
            Return
        Else
            ' For an explicit pair such as (12, 5), this counts rows with videoid 12 and
            ' bookmarkid 5.
            Dim playlistItemCount As Integer = getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist, "'", "''") & "' AND videoid = " & movieID & " AND bookmarkid = " & clipID & "")
            If playlistItemCount > 0 Then
                Return
            End If
        End If
        ' This is reached only when no duplicate was found. The new row gets the next playlist ID
        ' and is placed after the playlist's last position. Its video fields come from
        ' g_VideoClipvideoProps, not from movieID.
        Dim videoplaylistid1 As Integer = getNextPlaylistId(False)
        If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
            Dim clipmovieProps As List(Of movies) = getVideoClipInfoByClipId(clipID)
            insertVideoPlaylist(videoplaylistid1, clipID, clipmovieProps(0).ID, clipmovieProps(0).checksum, clipmovieProps(0).fullpath, clipmovieProps(0).filename, playlist, getNextVideoPlaylistPosition(playlist))
            clipmovieProps = Nothing
        Else
            insertVideoPlaylist(videoplaylistid1, clipID, g_VideoClipvideoProps.ID, g_VideoClipvideoProps.checksum, g_VideoClipvideoProps.fullpath, g_VideoClipvideoProps.fileName, playlist, getNextVideoPlaylistPosition(playlist))
        End If

    End Sub

    ''' <summary>
    ''' Inserts the row through the placeholders {0} to {7}, then refreshes the playlist label in
    ''' each view that currently shows the item. bookmarkid 0 means a whole video. Any other value
    ''' is a clip ID.
    ''' </summary>
    Private Sub insertVideoPlaylist(ID As Integer, bookmarkid As Integer, videoid As Integer, checksum As String, fullpath As String, filename As String, description As String, position As Integer)
        ExecSQL("INSERT INTO videoplaylists (ID, bookmarkid, videoid, checksum, fullpath, filename, description, position) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7})", ID, bookmarkid, videoid, checksum, fullpath, filename, description, position)
        Dim playlistdescription As String = ""
        Select Case bookmarkid
            Case 0 'movie not clip
                ' The label is updated in the elements <videoid>_playlists and
                ' <videoid>_gplaylists. The embedded player's details are updated only when it is
                ' showing this same movie.
                playlistdescription = doGetVideoPlaylists(videoid, -1, True)
                doUpdateVideoDisplayWithPlaylists(WebBrowser1, videoid & "_playlists", playlistdescription)
                doUpdateVideoDisplayWithPlaylists(WebBrowser1, videoid & "_gplaylists", playlistdescription)
                If bShowingPlaylist Then
                    doUpdateVideoDisplayWithPlaylists(WebBrowser3, videoid & "_playlists", playlistdescription)
                End If
                If frmEmbeddedWMP.Visible = True Then
                    If EZFPGlobalMovieID = videoid Then
                        doUpdateVideoDisplayWithPlaylists(frmEmbeddedWMP.wbMovieDetails, videoid & "_playlists", playlistdescription)
                    End If
                End If
            Case Else 'clip
                ' Clip labels live in elements named clipdetails_<clipid>_playlists, in the clip
                ' or playlist view and in the embedded player.
                playlistdescription = doGetPlaylistDescriptionByID(bookmarkid, mediaTypes.clips)
                If bShowingVideoClips Or bShowingPlaylist Then
                    doUpdateVideoDisplayWithPlaylists(WebBrowser3, "clipdetails_" & bookmarkid & "_playlists", playlistdescription)
                End If
                If frmEmbeddedWMP.Visible Then
                    doUpdateVideoDisplayWithPlaylists(frmEmbeddedWMP.WebBrowser3, "clipdetails_" & bookmarkid & "_playlists", playlistdescription)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' In checksum mode, movies are matched by the clip's checksum, so several movies sharing that
    ''' checksum can be returned. Callers use only the first. Otherwise movies are matched by the
    ''' clip's videoid.
    ''' </summary>
    Private Function getVideoClipInfoByClipId(ByRef lclipid As Integer) As List(Of movies)
        getVideoClipInfoByClipId = Nothing
        Dim sqlstr As String = If(bEZFPChecksum = True, "SELECT * FROM movies WHERE checksum IN (select distinct checksum from videoclips where ID = {0})", "SELECT * FROM movies WHERE ID IN (select distinct videoid from videoclips where ID = {0})")
        getVideoClipInfoByClipId = getVideosBySQLHelper(sqlstr, lclipid)
        Return getVideoClipInfoByClipId
    End Function
    ''' <summary>
    ''' Entry point for the playlist menus. A blank or whitespace-only name does nothing.
    ''' </summary>
    Private Sub addVideoToPlaylist(ByRef playlist As String, ownerName As String, Optional bisnew As Boolean = False)
        If playlist.Trim.Length = 0 Then Return
        If bGlobalDBNoRecords = True Then showNoRecordsMessage() : Return

        ' ownerName is the name of the ContextMenuStrip that was clicked. The embedded player path
        ' passes an empty checksum, so no checksum is calculated.
        If ownerName.Equals("EZFPPlayer") Then 'From embedded player. Do not do any metadata scans.
            populateVideoClipObject(EZFPGlobalMovieID, "", splitFileAndPath(EZFPGlobalMovieName, True), splitFileAndPath(EZFPGlobalMovieName, False))
            addItemToPlaylist(playlist, g_VideoClipvideoProps.ID, -1)
            frmEmbeddedWMP.doShowWMPMessage("Added to playlist '" & playlist & "'", -1, False)
            InitPlaylists()
        Else
            ' This starts as True, so the clip and playlist branches always rebuild the menu at
            ' the end.
            Dim addallmovies As Boolean = True
            Dim bShowInfoMessage As Boolean = False
            displayStatus("Adding to playlist...", False, -1, False)
            If bShowingVideoClips Then
                Dim clipsSelectedCount As Boolean = False
                ' getTotalClipsSelectedCount sets the Boolean by reference.
                getTotalClipsSelectedCount(clipsSelectedCount)
                If clipsSelectedCount Then
                    bShowInfoMessage = True
                    ' Passing (-1, -1) makes addItemToPlaylist add every shown clip entry.
                    addItemToPlaylist(playlist, -1, -1)
                Else
                    ' Only entries with the selected flag are added, each with its own videoid and
                    ' clipid. A message is shown for each one.
                    For counter As Integer = 0 To g_ezfpVideoObject.Count - 1
                        Dim idx As Integer = g_ezfpVideoObject.Keys(counter)
                        If g_ezfpVideoObject(idx).selected Then
                            addItemToPlaylist(playlist, g_ezfpVideoObject(idx).videoid, g_ezfpVideoObject(idx).clipid)
                            doShowEZFPInformationMsg("Added to playlist '" & playlist & "'", 0, True, idx, False, False)
                        End If
                    Next
                End If
            ElseIf bShowingPlaylist Then
                Dim clipsSelectedCount As Boolean = False
                getTotalClipsSelectedCount(clipsSelectedCount)
                If clipsSelectedCount Then
                    ' When the target is the playlist already being shown, nothing is copied.
                    If currentplaylist <> playlist Then
                        bShowInfoMessage = True
                        doAddPlaylistClipsToPlaylist(currentplaylist, playlist)
                    End If
                Else
                    addPlaylistItemToPlaylist(playlist)
                End If
            Else '(bShowingVideos True for both Movies and Images)
                ' Pages 0 and 1 use the category or folder selection, and page 2 uses the grid
                ' selection. Any other page leaves addallmovies True.
                Select Case iVideoPage
                    Case 0, 1 'categories, folders
                        addallmovies = addAllMoviesForSelectedFoldersAndCategoriesToPlaylist(playlist, bisnew)
                    Case 2 'movies
                        addallmovies = addAllSelectedMoviesToPlaylist(playlist, bisnew)
                End Select
            End If
            ' When a helper returned False (nothing selected or no records), the menu is not
            ' rebuilt and no message is shown.
            If addallmovies Then
                InitPlaylists()
                If bShowInfoMessage Then
                    ' For example, this produces "Clip(s) added to playlist 'Favs'". It is shown
                    ' in WebBrowser3 for clip and playlist views.
                    Dim info As String = If(bShowingVideoClips, "Clip(s)", "Video(s)") & " added to playlist '" & playlist & "'"
                    doShowEZFPInfoMessage(info, If(bShowingVideoClips Or bShowingPlaylist, WebBrowser3, WebBrowser1), False, "", False, False)
                End If
            End If
            displayStatus("", False, -1, False)
        End If
    End Sub
    ''' <summary>
    ''' For each selected entry, calculates a missing checksum when checksum mode is on and loads
    ''' the shared props. It then passes the clipid for clips or -1 for whole videos, so the
    ''' matching duplicate check applies.
    ''' </summary>
    Private Sub addPlaylistItemToPlaylist(ByRef playlist As String)
        For counter As Integer = 0 To g_ezfpVideoObject.Count - 1
            Dim idx As Integer = g_ezfpVideoObject.Keys(counter)
            If g_ezfpVideoObject(idx).selected Then
                Dim filename As String = splitFileAndPath(g_ezfpVideoObject(idx).videoname, True)
                Dim fullpath As String = splitFileAndPath(g_ezfpVideoObject(idx).videoname, False)
                Dim checksum As String = g_ezfpVideoObject(idx).checksum
                If checksum = "" And bEZFPChecksum = True Then checksum = calculateAndSetCheckSum(g_ezfpVideoObject(idx).videoid, filename, fullpath, "movies", False, False)

                populateVideoClipObject(g_ezfpVideoObject(idx).videoid, checksum, filename, fullpath)
                addItemToPlaylist(playlist, g_ezfpVideoObject(idx).videoid, If(g_ezfpVideoObject(idx).isclip, g_ezfpVideoObject(idx).clipid, -1))
                doShowEZFPInformationMsg("Added to playlist '" & playlist & "'", 0, True, idx, False, False)
            End If
        Next
        displayStatus("", False, -1, False)
    End Sub


#End Region
    ''' <summary>
    ''' Builds the tag menu twice. Variant 0 goes into WebBrowser1, and also into WebBrowser3 when
    ''' the playlist or clips view is showing. Variant 1 goes into WebBrowser2. Each is placed in
    ''' the element tagmenudiv.
    ''' </summary>
    Public Sub InitTagMenu()
        Dim menuHTML As New StringBuilder
        Dim domHTML As String = ""
        buildTagMenu(menuHTML, 0)
        domHTML = menuHTML.ToString
        ' Backslashes must be escaped before quotes. Otherwise the backslashes added for quotes
        ' would be doubled again. For example, a"b becomes a\"b.
        domHTML = Replace(domHTML, "\", "\\")
        domHTML = Replace(Replace(domHTML, "'", "\'"), """", "\""")
        Dim execScript = "document.getElementById('tagmenudiv').innerHTML = '" & domHTML & "';"
        execJSScript(WebBrowser1, execScript)
        If bShowingPlaylist Or bShowingVideoClips Then
            execJSScript(WebBrowser3, execScript)
        End If
        menuHTML.Clear()
        buildTagMenu(menuHTML, 1)
        domHTML = menuHTML.ToString
        domHTML = Replace(domHTML, "\", "\\")
        domHTML = Replace(Replace(domHTML, "'", "\'"), """", "\""")
        execScript = "document.getElementById('tagmenudiv').innerHTML = '" & domHTML & "';"
        execJSScript(WebBrowser2, execScript)
    End Sub

    ''' <summary>
    ''' Uses the same escaping as InitTagMenu and replaces the contents of playlistmenudiv. It is
    ''' called after playlist changes so the menus list them.
    ''' </summary>
    Public Sub InitPlaylists()
        Dim menuHTML As New StringBuilder
        buildMoviePlaylistMenu(menuHTML, 0, 0, True)
        Dim domHTML As String = menuHTML.ToString
        domHTML = Replace(domHTML, "\", "\\")
        domHTML = Replace(Replace(domHTML, "'", "\'"), """", "\""")
        Dim execScript = "document.getElementById('playlistmenudiv').innerHTML = '" & domHTML & "';"
        execJSScript(WebBrowser1, execScript)
        If bShowingPlaylist Or bShowingVideoClips Then
            execJSScript(WebBrowser3, execScript)
        End If
    End Sub
    Private Sub PlaylistMenuSettings(ByVal sender As Object, ByVal e As EventArgs)
        'Settings
        customizeVideoPlaylists()
    End Sub
    ''' <summary>
    ''' The menu item's Tag holds the playlist name. The owner strip's name lets addVideoToPlaylist
    ''' recognise the embedded player menu.
    ''' </summary>
    Private Sub PlaylistMenuItem_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        addVideoToPlaylist(sender.tag, CType(sender.Owner, ContextMenuStrip).Name, False)
    End Sub
    Private Sub PlaylistMenuNewItem_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        If bGlobalDBNoRecords = True Then showNoRecordsMessage() : Return
        ' Keyboard shortcuts are suppressed while the input box is open and restored at the end.
        g_bypassKeyboardShortcuts = True
        Dim pname As String = frmEZFPMessageBox.showEZFPInputBox("Enter a name for this new Playlist", "Create new playlist", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        pname = pname.Trim
        ' The name is cut to its first 255 characters. Then double quotes and the characters
        ' stripInvalidChars removes are dropped.
        pname = Mid(pname, 1, 255)
        pname = pname.Replace("""", "")
        pname = stripInvalidChars(pname, False)
        If pname <> "" Then
            Dim bFound As Boolean = False
            ' Compares against the names in the settings list using invariant lower case, so
            ' "Favs" and "FAVS" count as the same playlist.
            For Each itm In frmEZFPEditSettings.lstPlaylists.Items
                If itm.ToString.ToLower(InvariantCulture) = pname.ToLower(InvariantCulture) Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound Then
                frmEZFPMessageBox.showEZFPMsgBox("Playlist already exists", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Else
                ' The new name goes through the normal add path, with bisnew set to True.
                addVideoToPlaylist(pname, CType(sender.Owner, ContextMenuStrip).Name, True)
            End If
        End If
        g_bypassKeyboardShortcuts = False
    End Sub

    ''' <summary>
    ''' Writes breadcrumb items whose data-idx is the item's index in imgnavigationObj. From
    ''' favorites or quick access, only entry 0 is written.
    ''' </summary>
    Public Sub buildImageCategoryMenu(ByRef vPageHTML As StringBuilder, ByRef isFromFavorites As Boolean, ByRef isFromQuickAccess As Boolean)
        vPageHTML.Append("<ol class=""mnucc ezfp-category-menu"">")
        If isFromFavorites Or isFromQuickAccess Then
            vPageHTML.Append("<li class=""mnutc ezfp-breadcrumb-menu-itm"" data-idx=""0"">")
            vPageHTML.Append("<span class=""mnut"">" & WebUtility.HtmlEncode(formatHeaderDisplayText(imgnavigationObj(0).displayname)) & "</span>")
            vPageHTML.Append("</li>")
        Else
            ' The last navigation entry is left out. For example, 4 entries give items 0 to 2.
            ' With one entry or none, no items are written.
            For counter As Integer = 0 To imgnavigationObj.Count - 2
                vPageHTML.Append("<li class=""mnutc ezfp-breadcrumb-menu-itm"" data-idx=""" & counter & """>")
                ' An entry with a blank path shows its formatted display name, and otherwise its
                ' raw path. Both are HTML-encoded.
                If imgnavigationObj(counter).fpath.Trim.Length = 0 Then
                    vPageHTML.Append("<span class=""mnut"">" & WebUtility.HtmlEncode(formatHeaderDisplayText(imgnavigationObj(counter).displayname)) & "</span>")
                Else
                    vPageHTML.Append("<span class=""mnut"">" & WebUtility.HtmlEncode(imgnavigationObj(counter).fpath) & "</span>")
                End If
                vPageHTML.Append("</li>")
            Next
        End If
        vPageHTML.Append("</ol>")
    End Sub

End Class
