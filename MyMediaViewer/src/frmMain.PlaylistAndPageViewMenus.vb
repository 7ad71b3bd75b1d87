' Builds the HTML for the main form's playlist, breadcrumb, page-view and other drop-down menus,
' and pushes it into the embedded web browsers with execJSScript. Before insertion the HTML is
' escaped for a single-quoted JavaScript string. buildMoviePlaylistMenu reads the playlists from
' the database, adds one playlist at a time through addPlaylistMenuItem, and keeps the result in
' ezfpUserMediaCollection under key 0. doPlaylistPreviewThumbnail looks up that entry by menu
' index to start the preview worker, and doShowPlaylistPreview draws the result. The preview and
' quick-search background workers are always cancelled and waited on before being started again,
' and the image-sort path may defer its work to tmrNavImages until bAllPicsLoaded is True.
Imports System.Data.EntityClient
Imports System.ComponentModel
Imports System.Text
Imports System.Threading
Imports System.Drawing.Imaging
Imports System.ComponentModel.Design
Imports Ionic
Imports System.Data.SqlServerCe
Imports MetadataExtractor
Imports System.Runtime.InteropServices
Imports System.Net

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "   Variables "

    ''' <summary>
    ''' Read by doApplyImageSortToDisplay: while False, a forced sort in the ISO layout is handed to
    ''' the navigation timer instead of being applied, and the recordset is not re-sorted.
    ''' </summary>
    Private bAllPicsLoaded As Boolean

#End Region

#Region " Picture Sorting "
    Public Sub doApplyImageSortToDisplay(Optional dataChanged As String = "", Optional forcesort As Boolean = False)
        ' Equivalent to forcesort And (Not ISO layout Or Not all pictures loaded); e.g. forcesort
        ' True, ISO True, bAllPicsLoaded False defers, while a call with forcesort False never
        ' takes this branch.
        If (forcesort And Not g_UseImageISOLayout) Or (forcesort And g_UseImageISOLayout And Not bAllPicsLoaded) Then
            '2.13 changes to mm
            'we can only mass sort images in an iso layout when all picture rendering is complete
            ezfpImageNavigationData.key = 25
            tmrNavImages.Enabled = True

            Return
        End If

        ' cursort carries the active sort key and its direction (asc), used both for the page's
        ' column marker and for the folder-title check below.
        Dim cursort As mediaSort = getImageSortKeyParams()

        If forcesort Then

            ' Tells the page which column is now sorted, passing "ASC" or "DESC" from cursort.asc.
            execJSScript(WebBrowser2, "doUpdateSortedColumn('" & cursort.key & "', '" & IIf(cursort.asc, "ASC", "DESC") & "');", True)

            '9.9m (start)
            Dim imgsortdropdown As New StringBuilder
            buildPictureSortMenu(imgsortdropdown)
            Dim s As String = imgsortdropdown.ToString()
            ' Backslashes are doubled first so that the backslashes added for quotes on the next
            ' line are not doubled again; e.g. C:\a becomes C:\\a and It's becomes It\'s.
            s = Replace(s, "\", "\\")
            s = Replace(Replace(s, "'", "\'"), """", "\""")
            execJSScript(WebBrowser2, "document.getElementById('sortmenudiv').innerHTML = '" & s & "';", True)
            '9.9m (end)

        Else
            'sort came from folder Title
            If dataChanged.Length > 0 AndAlso cursort.key <> dataChanged Then
                ' A non-forced call naming a different key than the current sort is ignored; an
                ' empty dataChanged always continues.
                Return
            End If
        End If

        ' A forced call reaches here only in the ISO layout with all pictures loaded, so it always
        ' refreshes; a non-forced call refreshes only under the same two conditions.
        If bAllPicsLoaded And g_UseImageISOLayout Then
            'reapply iso to the picture collection
            doRefreshPictureRecordset("Sorting...")
        End If

    End Sub

    Private Sub doSortPictureCollection()


    End Sub

#End Region


#Region " Movie Playlists "
    ''' <summary>
    ''' Groups rows of videoplaylists by description into playlists and builds two HTML variants: a
    ''' single column, and a multi-column one that breaks every g_menuitemspercolumn playlists. Only
    ''' the multi-column one is used if a break occurred. It also rebuilds the settings list, the
    ''' shared context menu and the playlist entry of ezfpUserMediaCollection.
    ''' </summary>
    Public Sub buildMoviePlaylistMenu(ByRef vPageHTML As StringBuilder, Optional imore As Integer = 0, Optional tot As Integer = 0, Optional updateVideoLibraryNodes As Boolean = False)
        Dim cms As New CustomizableContextMenuStrip
        Dim foundcount As Integer = 0
        Dim counter As Integer = 0
        Dim colBreakOccurred As Boolean = False
        Dim singlemenu As New StringBuilder
        Dim multimenu As New StringBuilder
        Dim sbhdr As New StringBuilder
        ' A separate SqlCe connection is opened on the entity context's store connection string
        ' and disposed in the Finally block.
        Dim DBcon As New SqlCeConnection
        Dim entCon As EntityConnection = DirectCast(db.Connection, EntityConnection)
        Dim sqlCmd As SqlCeCommand
        Dim CmdReader As SqlCeDataReader = Nothing

        Dim playlistcnt As Integer = 0, hdrcolcount As Integer = 0
        Dim currplaylist As String = ""
        ' Each entry is name & UDELIM & video count; an entry's index becomes the data-idx that
        ' doPlaylistPreviewThumbnail later receives.
        Dim _ezfpUserMediaCollection As New List(Of String) 'only need to add playlists in case the user has to assign files to playlists in the settings screen

        cms.Appearance = AppearanceControl1

        'navigate further to the playlist files and return a list of the unique playlists

        Dim itmnew As ToolStripItem = cms.Items.Add("New...", Nothing, AddressOf PlaylistMenuNewItem_OnClick)
        itmnew.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        itmnew.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        'get the playlists (playlistfile)
        singlemenu.Append("<ul class='mnucc'>")
        DBcon.ConnectionString = entCon.StoreConnection.ConnectionString
        ' Ordering by description keeps all rows of one playlist adjacent, which the
        ' change-of-description grouping in the loop depends on.
        sqlCmd = New SqlCeCommand("SELECT * FROM videoplaylists order by description asc", DBcon)
        Try
        DBcon.Open()

        CmdReader = sqlCmd.ExecuteReader()

        'load the edit screen as well
        frmEZFPEditSettings.lstPlaylists.Items.Clear()

        Do While CmdReader.Read()

            ' Seeding currplaylist with the first row's name keeps the first row from looking like
            ' a change and flushing an empty playlist.
            If currplaylist = "" Then
                currplaylist = CmdReader("description")
            End If

            playlistcnt += 1
            ' The separator and the "Saved Playlists" header are added once, on the first row, so
            ' an empty table yields no header.
            If playlistcnt = 1 Then
                Dim itm2 As ToolStripItem = cms.Items.Add("-", Nothing, Nothing)
                itm2.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                itm2.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

                multimenu.Append("<div style='display:inline-block; *display:inline; *zoom:1; vertical-align:top;'>")
                multimenu.Append("<ul class='mnucc'>")
                singlemenu.Append("<li>")
                singlemenu.Append("<div class='mnus-noline'></div>")
                singlemenu.Append("</li>")
                sbhdr.Append("<li class='mnutc-hdr'>")
                sbhdr.Append("<span class=""mnu-hdr"">")
                sbhdr.Append("Saved Playlists")
                sbhdr.Append(getSettingsMenuIconPNG(4))
                sbhdr.Append("</span>")
                sbhdr.Append("</li>")
                singlemenu.Append(sbhdr.ToString())
                multimenu.Append(sbhdr.ToString())
                sbhdr.Clear()
            End If

            ' On a change of description the previous playlist is flushed with the rows counted so
            ' far; addPlaylistMenuItem resets hdrcolcount to 0 by reference. E.g. rows A, A, B: at
            ' B, A is added with 2, then B counts 1 and is added after the loop.
            If currplaylist <> CmdReader("description") Then
                foundcount += 1
                addPlaylistMenuItem(currplaylist, hdrcolcount, singlemenu, multimenu, _ezfpUserMediaCollection, cms)
                ' After each g_menuitemspercolumn playlists the current column is closed and a new
                ' one opened, with a blank header cell so the columns line up.
                If foundcount = g_menuitemspercolumn Then
                    colBreakOccurred = True
                    foundcount = 0
                    multimenu.Append("</ul></div>")

                    multimenu.Append("<div style='display:inline-block; *display:inline; *zoom:1; vertical-align:top;'>")
                    multimenu.Append("<ul class='mnucc'>")
                    sbhdr.Append("<li class='mnutc-hdr' style='border-left:none !important;'>")
                    sbhdr.Append("&nbsp;")
                    sbhdr.Append("</li>")
                    singlemenu.Append(sbhdr.ToString())
                    multimenu.Append(sbhdr.ToString())
                    sbhdr.Clear()
                End If

                ' counter counts flushed playlists; with the last one added after the loop it is
                ' above 0 exactly when any row was read.
                counter += 1
            End If

            currplaylist = CmdReader("description")
            hdrcolcount += 1
        Loop

        ' The last playlist is never flushed inside the loop, because no later row changes the
        ' description, so it is added here followed by a separator.
        If playlistcnt > 0 Then
            'add last item
            counter += 1
            addPlaylistMenuItem(currplaylist, hdrcolcount, singlemenu, multimenu, _ezfpUserMediaCollection, cms)

            Dim itm2 As ToolStripItem = cms.Items.Add("-", Nothing, Nothing)
            itm2.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            itm2.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        End If

        Finally
            ' The reader is closed before its connection, even when reading throws.
            If CmdReader IsNot Nothing Then CmdReader.Close()
            DBcon.Close()
            DBcon.Dispose()
        End Try

        ' The Settings item is added whether or not any playlist exists.
        Dim itm3 As ToolStripItem = cms.Items.Add("Settings", Nothing, AddressOf PlaylistMenuSettings)
        itm3.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        itm3.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        singlemenu.Append(sbhdr.ToString())
        multimenu.Append(sbhdr.ToString())
        sbhdr.Clear()
        singlemenu.Append("</ul>")
        multimenu.Append("</ul>")
        multimenu.Append("</div>")

        ' With no playlists no menu list is emitted; only the preview container and its script
        ' follow.
        If counter > 0 Then
            If colBreakOccurred Then
                vPageHTML.Append(multimenu.ToString())
            Else
                vPageHTML.Append(singlemenu.ToString())
            End If
        End If

        ' doShowPlaylistPreview fills this container; the handler is bound on body, so it still
        ' works after the container's HTML is replaced.
        vPageHTML.Append("<div id=""ezfp-playlist-preview""></div>")

        vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("  $('body').on('click', 'div#ezfp-playlist-preview', function(){ ")
        ' Passes -1 and the playlist name read from the header span that doShowPlaylistPreview
        ' writes.
        vPageHTML.Append("      window.external.doUserSelectPlaylist(-1, $(""#ezfp-playlist-previewhdr"").text()); ")
        vPageHTML.Append("  }); ")
        vPageHTML.Append("</script>")

        singlemenu.Clear()
        multimenu.Clear()

        cms.ShowImageMargin = False
        cms.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        cms.ShowCheckMargin = False
        ' One strip instance serves all three Add to Playlist menu items.
        AddToPlaylistToolStripMenuItem.DropDown = cms
        AddToPlaylistToolStripMenuItem1.DropDown = cms
        AddToPlaylistToolStripMenuItem2.DropDown = cms

        ' The entry under key 0 is replaced, so the index doPlaylistPreviewThumbnail looks up
        ' matches the data-idx values just written.
        ezfpUserMediaCollection.Remove(0)
        ezfpUserMediaCollection.Add(0, _ezfpUserMediaCollection)

        ' Only callers that ask for it refresh the video library's playlist node.
        If updateVideoLibraryNodes Then
            '2.14 changes for mm
            'expand the playlist node
            doFolderVidExpanded("Video Playlists", 2, "")
            '2.8m
            'cant use the treeview, its not present if we update the playlist controls from the toolbar
            'update the html via js
            execJSScript(wbFolderVids, "doUpdateNodeDataByKey(""ezfpplaylists"");", False)
        End If

    End Sub
    ''' <summary>
    ''' Emits one playlist: a settings list row, a collection entry, an identical list item for both
    ''' HTML builders and a context-menu item. It then sets the caller's count back to 0 through the
    ''' ByRef parameter, which the grouping loop relies on.
    ''' </summary>
    Private Sub addPlaylistMenuItem(ByRef currplaylist As String, ByRef pcnt As Integer, ByRef singlemenu As StringBuilder, ByRef multimenu As StringBuilder, ByRef _ezfpUserMediaCollection As List(Of String), ByRef cms As CustomizableContextMenuStrip)
        Dim sb As New StringBuilder
        frmEZFPEditSettings.lstPlaylists.Items.Add(currplaylist)

        _ezfpUserMediaCollection.Add(currplaylist & UDELIM & pcnt)

        Dim mid As String = "playlist_" & stripCharacters(currplaylist)
        sb.Append("<li class='mnutc ezfp-playlist-menuitem' id='" & mid & "' ")
        ' Count - 1 after the Add is this entry's index; e.g. the first playlist gets data-idx 0.
        sb.Append(" data-idx='" & _ezfpUserMediaCollection.Count - 1 & "'")
        sb.Append(">")
        sb.Append("<span class='mnut'>" & currplaylist & " <span class='ezfp-mcnt'>(" & pcnt & ")</span></span>")
        sb.Append("</li>")

        singlemenu.Append(sb.ToString())
        multimenu.Append(sb.ToString())
        sb.Clear()

        'add the playlist to the webbrowser's submenus
        Dim itm As ToolStripItem = cms.Items.Add(currplaylist & " (" & pcnt & ")", Nothing, AddressOf PlaylistMenuItem_OnClick)
        ' Tag keeps the bare name, while the visible text has the count appended.
        itm.Tag = currplaylist
        itm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        itm.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        pcnt = 0
    End Sub

    ''' <summary>
    ''' The pointer rests on item idx of the playlist menu (typ 1): bgwPlaylistPreview makes the
    ''' thumbnails of the playlist, then doShowPlaylistPreview draws them. A preview still being
    ''' made for another playlist is cancelled.
    ''' </summary>
    Public Sub doPlaylistPreviewThumbnail(ByVal typ As Integer, ByVal idx As Integer)
        Try
            If bgwPlaylistPreview.IsBusy Then
                bgwPlaylistPreview.CancelAsync()
                ' RunWorkerAsync cannot be called while the worker is busy, so messages are pumped
                ' until the cancelled run ends; any exception, such as an idx with no entry, is
                ' swallowed and no preview starts.
                While bgwPlaylistPreview.IsBusy
                    DoEvents(False)
                End While
            End If
            ' The name part of the entry (text before UDELIM) is passed to the worker.
            bgwPlaylistPreview.RunWorkerAsync(Split(ezfpUserMediaCollection(0).Item(idx), UDELIM)(0))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws the preview under the playlist menu: the playlist's name (a click on the preview
    ''' opens it) and the thumbnails of its first videos. An empty name clears it.
    ''' </summary>
    Public Sub doShowPlaylistPreview(ByVal playlist As String)
        Dim html As New StringBuilder
        Try
            If playlist.Length > 0 Then
                ' The name is HTML-encoded; this span's id is what the click handler on the
                ' preview container reads.
                html.Append("<span id='ezfp-playlist-previewhdr' class='mnu-hdr'>" & WebUtility.HtmlEncode(playlist) & "</span><br>")
                ' At most eight videos, taken in playlist position order.
                For Each v As movies In getVideosBySQLHelper("SELECT TOP (8) m.* FROM videoplaylists v INNER JOIN movies m ON v.videoid = m.id WHERE v.description = {0} ORDER BY v.position", playlist)
                    ' Thumbnails are a quarter of the configured video thumbnail width, rounded by
                    ' CInt; e.g. 200 gives 50 and 250 gives 62. A non-numeric width throws and the
                    ' preview is left unchanged.
                    html.Append("<img class='cimg' width=" & CInt(CDbl(frmSettings.txtVidThumbWidth.Text) / 4) & " src=""" & WebUtility.HtmlEncode(g_VideoThumbnailTools.getVideoThumbnail(v.fullpath & v.filename, CStr(v.ID))) & """>")
                Next
            ElseIf bgwPlaylistPreview.IsBusy Then
                bgwPlaylistPreview.CancelAsync()
            End If
            updateInnerHTML(WebBrowser1, "ezfp-playlist-preview", html.ToString)
            ' The copy of the menu in WebBrowser3 is updated only while a playlist is being shown.
            If bShowingPlaylist Then updateInnerHTML(WebBrowser3, "ezfp-playlist-preview", html.ToString)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Image Breadcrumb Nav "
    ''' <summary>
    ''' Lists navigation entries from index Count - 3 down to 0, so the last two entries are left
    ''' out; e.g. Count 5 gives 2, 1, 0. With fewer than three entries the list is empty. data-idx
    ''' keeps each entry's own index.
    ''' </summary>
    Public Sub buildImageBreadCrumbMenu(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<ol class='mnucc'>")
        For x As Integer = imgnavigationObj.Count - 3 To 0 Step -1
            vPageHTML.Append("<li class='mnutc' >")
            vPageHTML.Append("<span class='hh2 ezfp-breadcrumb-menu-itm' data-idx='" & x & "'>" & WebUtility.HtmlEncode(imgnavigationObj(x).displayname) & "</span>")
            vPageHTML.Append("</li>")
        Next
        vPageHTML.Append("</ol>")

    End Sub
    ''' <summary>
    ''' Builds the view choices for videos (2), pictures (3), playlists (14) or clips (15); any
    ''' other type yields an empty list. A bullet marks the view whose number equals the matching
    ''' page-view variable.
    ''' </summary>
    Public Sub buildPageViewMenu(ByRef vPageHTML As StringBuilder, mediatype As Integer)
        vPageHTML.Append("<ol class='mnucc'>")

        Select Case mediatype
            Case 2
                'videos
                '#1. Thumbnails
                '#2. Details
                '#3. Grid

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doMovieOptions('pageview1');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(videoPageView = 1, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-thumbnails.png'> Thumbnails</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doMovieOptions('pageview2');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(videoPageView = 2, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-details.png'> Details</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doMovieOptions('pageview3');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(videoPageView = 3, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-grid.png'> Grid</span>")
                vPageHTML.Append("</li>")

            Case 3
                'pictures
                '#1. Thumbnails
                '#2. Details
                '#3. Grid

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doPictureViewOptions('pageview1');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(imagePageView = 1, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-thumbnails.png'> Thumbnails</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doPictureViewOptions('pageview2');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(imagePageView = 2, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-details.png'> Details</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doPictureViewOptions('pageview3');"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(imagePageView = 3, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-grid.png'> Grid</span>")
                vPageHTML.Append("</li>")


            Case 14
                'playlists
                '#1. Thumbnails
                '#2. Details
                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doPlaylistViewOptions(1);"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(playlistPageView = 1, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-thumbnails.png'> Thumbnails</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doPlaylistViewOptions(2);"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(playlistPageView = 2, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-playlistdetails.png'> Details</span>")
                vPageHTML.Append("</li>")

            Case 15
                'clips
                '#1. Thumbnails
                '#2. Details
                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doClipsViewOptions(1);"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(clipsPageView = 1, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-thumbnails.png'> Thumbnails</span>")
                vPageHTML.Append("</li>")

                vPageHTML.Append("<li class='mnutc'")
                vPageHTML.Append(" ")
                vPageHTML.Append("onclick=""window.external.doClipsViewOptions(2);"" ")
                vPageHTML.Append(">")
                vPageHTML.Append("<span class='hh2 ezfp-pgm1'>" & IIf(clipsPageView = 2, "&bull;", "") & "</span><span class='mnut ezfp-pgm2'><img class='cimg ezfp-pgm3' src='../graphics/ezfp-view-playlistdetails.png'> Details</span>")
                vPageHTML.Append("</li>")
        End Select

        vPageHTML.Append("</ol>")

    End Sub

#End Region

#Region " Full Menus "
    ''' <summary>
    ''' Types 1 to 4 build a menu, escape it and replace a div's innerHTML in the matching browser;
    ''' type 5 prepares the parameters and starts the quick-search worker; any other type does
    ''' nothing.
    ''' </summary>
    Public Sub showMenuMore(mnutyp As Integer, imore As Integer, tot As Integer, Optional filter As String = "")
        Dim vPageHTML As New StringBuilder
        Dim ret As String
        Select Case mnutyp
            Case 1
                'playlists (playlists)
                buildMoviePlaylistMenu(vPageHTML, imore, tot, False)
                ret = vPageHTML.ToString()
                ' Same escaping as for the sort menu: backslashes first, then quotes.
                ret = Replace(ret, "\", "\\")
                ret = Replace(Replace(ret, "'", "\'"), """", "\""")
                execJSScript(WebBrowser1, "document.getElementById('playlistmenudiv').innerHTML = '" & ret & "';")

                ' The playlist menu is mirrored into WebBrowser3 only while a playlist is shown.
                If bShowingPlaylist Then
                    execJSScript(WebBrowser3, "document.getElementById('playlistmenudiv').innerHTML = '" & ret & "';")
                End If

            Case 2
                'search (mediainfo)
                buildMovieSearchMenu(vPageHTML, imore, tot, False, False)
                ret = vPageHTML.ToString()
                ret = Replace(ret, "\", "\\")
                ret = Replace(Replace(ret, "'", "\'"), """", "\""")
                execJSScript(WebBrowser1, "document.getElementById('searchmenudiv').innerHTML = '" & ret & "';")


            Case 3
                'picturesearch (pictureinfo)
                buildPictureSearchMenu(vPageHTML, IIf(iImagePage = IMAGE_PAGE_IMAGES, True, False), imore, tot, False, False)
                ret = vPageHTML.ToString()
                ret = Replace(ret, "\", "\\")
                ret = Replace(Replace(ret, "'", "\'"), """", "\""")
                execJSScript(WebBrowser2, "document.getElementById('searchmenudiv').innerHTML = '" & ret & "';")

            Case 4
                'slideshow (slideshow)
                buildSlideshowMenu(vPageHTML, True, imore, tot, False)
                ret = vPageHTML.ToString()
                ret = Replace(ret, "\", "\\")
                ret = Replace(Replace(ret, "'", "\'"), """", "\""")
                execJSScript(WebBrowser2, "document.getElementById('slideshowmenudiv').innerHTML = '" & ret & "';")

            Case 5
                'run the quick search in the background worker
                If bgwQuickSearch.IsBusy Then
                    bgwQuickSearch.CancelAsync()
                    While bgwQuickSearch.IsBusy
                        DoEvents(False)
                    End While
                End If

                ' The shared parameters are created on first use.
                If IsNothing(ezfpquickSearchDropDownParams.sortlist) Then
                    ezfpquickSearchDropDownParams.sortlist = New Dictionary(Of String, String)
                End If
                If IsNothing(ezfpquickSearchDropDownParams.vPageHTML) Then
                    ezfpquickSearchDropDownParams.vPageHTML = New StringBuilder
                End If
                ' Clearing sortlist on a requested rebuild makes the check below gather the combo
                ' items again.
                If bRebuildQuickSearchMenu Then
                    bRebuildQuickSearchMenu = False
                    ezfpquickSearchDropDownParams.sortlist.Clear()
                End If

                If ezfpquickSearchDropDownParams.sortlist.Count = 0 Then
                    ' The keyword combo is chosen by media type, and its items are gathered into a
                    ' new Collection.
                    Dim cmbo As ComboBox = IIf(mediaType = mediaTypes.movies, VideoSearch.cmboKeyword, VideoSearch.cmboKeyword1)
                    Dim c As New Collection
                    For Each itm In cmbo.Items
                        c.Add(itm)
                    Next
                    ezfpquickSearchDropDownParams.cmbo = c
                End If

                If IsNothing(filter) Then
                    filter = ""
                End If
                ' The search boxes' placeholder texts count as no filter.
                If filter.Equals("Search videos") Or filter.Equals("Search images") Then filter = ""

                ezfpquickSearchDropDownParams.filter = filter
                ezfpquickSearchDropDownParams.cmd = 0

                ' Clears the HTML buffer so output from an earlier run is not kept.
                ezfpquickSearchDropDownParams.vPageHTML.Clear()

                bgwQuickSearch.RunWorkerAsync()
        End Select

    End Sub


#End Region

#Region " Other Functions "
    ''' <summary>
    ''' Returns the description of the videoclips row with this id; if several rows match, the last
    ''' one read wins. With no row the result stays Nothing, and any exception gives "".
    ''' </summary>
    Private Function getBookmarkDescById(id As Integer) As String
        Dim DBcon As New SqlCeConnection
        Dim CmdReader As SqlCeDataReader = Nothing
        Try
            Dim entCon As EntityConnection

            entCon = DirectCast(db.Connection, EntityConnection)

            DBcon.ConnectionString = entCon.StoreConnection.ConnectionString
            Dim sqlCmd As New SqlCeCommand("SELECT description FROM videoclips WHERE id = " & id, DBcon)
            DBcon.Open()

            CmdReader = sqlCmd.ExecuteReader()

            While CmdReader.Read()
                getBookmarkDescById = CmdReader("description")

            End While

        Catch ex As Exception
            getBookmarkDescById = ""
        Finally
            If CmdReader IsNot Nothing Then CmdReader.Close()
            DBcon.Close()
            DBcon.Dispose()
        End Try
    End Function

#End Region

End Class
