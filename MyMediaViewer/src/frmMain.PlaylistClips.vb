' Handles the playlist-clip side of the main form: it removes playlist rows whose video file is
' gone, copies one playlist's clips into another, and builds the HTML and JavaScript for the clip
' grid shown in the embedded browsers. The database methods open their own SQL CE connection on
' the entity context's store connection string. They read rows through a scrollable result set and
' write through helper calls, then call doReoderPlaylistItems and InitPlaylists so positions and
' the playlist list are refreshed. The overlay builders append markup to a shared StringBuilder,
' which updateIsoPageItems pushes into both browser views and then empties. The generated script
' finds the overlays through the "itmplay" id prefix and calls back into the host through
' window.external.
Imports System.Data.EntityClient
Imports System.Data.Objects
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports shellFileOps
Imports SharpCompress
Imports System.Security.AccessControl
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsAPICodePack.Shell

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Deletes rows of the current playlist that can no longer be played, after the user confirms,
    ''' then reorders the playlist and redraws its page. It does nothing when the database is locked
    ''' or no playlist is selected.
    ''' </summary>
    Public Sub doCleanUpPlaylist()
        If bDatabaseLocked = True Then
            showDatabaseLockedMessage()
            Return
        End If

        If currentplaylist <> "" Then
            If frmEZFPMessageBox.showEZFPMsgBox("Remove missing videos and reorder this playlist?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") = MsgBoxResult.Yes Then

                displayStatus("Cleaning up playlist " & currentplaylist & "...")
                ' Background playlist work is cancelled first so it is not running while this
                ' playlist's rows are deleted and renumbered.
                cancelBackgroundPlaylistProcess()
                Dim bFileExists As Boolean

                Using cnClean As New SqlCeConnection
                    ' The raw SqlCe connection uses the entity connection's store connection
                    ' string, so these commands reach the same database the db context uses.
                    cnClean.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

                    Dim sqlClean As String = "SELECT * FROM videoplaylists WHERE description = @description"
                    Using cmdClean As New SqlCeCommand(sqlClean, cnClean)
                        cmdClean.Parameters.Add("@description", SqlDbType.NVarChar, 255).Value = currentplaylist

                        cnClean.Open()

                        Using rsClean = cmdClean.ExecuteResultSet(ResultSetOptions.Scrollable)
                            Do While rsClean.Read
                                ' A row is kept only when its videoid is set, getMovieNameById
                                ' returns a non-blank name and that file exists on disk. For
                                ' example, a row whose videoid maps to an empty name is deleted
                                ' even if the id is valid.
                                bFileExists = True
                                If IsDBNull(rsClean("videoid")) Then
                                    bFileExists = False
                                Else
                                    Dim sFilename As String = getMovieNameById(rsClean("videoid"))
                                    If sFilename.Trim.Length > 0 Then
                                        If Not System.IO.File.Exists(sFilename) Then
                                            bFileExists = False
                                        End If
                                    Else
                                        bFileExists = False
                                    End If
                                End If

                                If bFileExists = False Then
                                    ' Deletion goes through ExecSQL with the row's ID filled into
                                    ' the {0} placeholder, while the result set is still being
                                    ' read on this connection.
                                    ExecSQL("DELETE videoplaylists where ID = {0}", rsClean("ID"))
                                End If
                            Loop
                        End Using
                    End Using

                    cnClean.Close()

                End Using

                ' Deletions leave gaps in positions, so the playlist is reordered before the
                ' playlist list is reloaded and its page is raised again.
                doReoderPlaylistItems(currentplaylist)

                InitPlaylists()

                doRaiseVideoPlaylistPageEvent(currentplaylist)

                displayStatus("")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the clips of playlist1 to playlist2. Rows with a null videoid are skipped, as are
    ''' clips whose videoid and bookmarkid pair is already in playlist2. The target is then
    ''' reordered.
    ''' </summary>
    Private Sub doAddPlaylistClipsToPlaylist(ByVal playlist1 As String, ByVal playlist2 As String)
        If bDatabaseLocked = True Then
            showDatabaseLockedMessage()
            Return
        End If

        Dim clipcount As Integer
        Dim pid As Integer

        displayStatus("Adding clips to playlist " & playlist2 & "...")

        ' New rows are numbered after the target's current count, counting down. If the target
        ' holds 5 clips and the source 3, the copies get 8, 7 and 6.
        clipcount = getTotalPlaylistClipCount(playlist2) + getTotalPlaylistClipCount(playlist1) + 1

        Using cnCopy As New SqlCeConnection
            cnCopy.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString

            ' The source is read from its highest position down, so each copied row gets a smaller
            ' clipcount than the one before it, and the source's first clip gets the smallest.
            Dim sqlCopy As String = "SELECT * FROM videoplaylists WHERE description = @description order by position DESC"

            Using cmdCopy As New SqlCeCommand(sqlCopy, cnCopy)
                cmdCopy.Parameters.Add("@description", SqlDbType.NVarChar, 255).Value = playlist1

                cnCopy.Open()

                Using rsCopy = cmdCopy.ExecuteResultSet(ResultSetOptions.Scrollable)

                    Do While rsCopy.Read
                        If Not IsDBNull(rsCopy("videoid")) Then
                            ' Counts rows in the target with the same video and bookmark. The
                            ' playlist name has its quotes doubled because it is placed inside a
                            ' SQL string literal.
                            Dim x = getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist2, "'", "''") & "' AND videoid = " & rsCopy("videoid") & " AND bookmarkid = " & rsCopy("bookmarkid"))
                            If x = 0 Then
                                ' Each copied row gets a fresh ID from getNextPlaylistId.
                                pid = getNextPlaylistId()
                                ' The decrement comes before the insert, so the first copy gets
                                ' the combined count itself. Skipped duplicates leave the lowest
                                ' numbers unused: with a target of 5, a source of 3 and one
                                ' duplicate, the copies get 8 and 7.
                                clipcount -= 1
                                insertVideoPlaylist(pid, CInt(rsCopy("bookmarkid")), CInt(rsCopy("videoid")), CStr(rsCopy("checksum")), CStr(rsCopy("fullpath")), CStr(rsCopy("filename")), playlist2, clipcount)
                            End If
                        End If
                    Loop

                End Using
            End Using

            cnCopy.Close()
        End Using

        ' Unlike the cleanup, this only reorders the target and reloads the playlist list; it does
        ' not raise the playlist page again.
        doReoderPlaylistItems(playlist2)
        InitPlaylists()

        displayStatus("")
    End Sub

    ''' <summary>
    ''' Injects the markup gathered in vPageHTML into the isotope grid of both browser views, then
    ''' empties the builder for the next batch. Any exception is caught and ignored.
    ''' </summary>
    Private Sub updateIsoPageItems(ByRef vPageHTML As StringBuilder)
        Try
            Dim sHtml As String = ""

            sHtml = vPageHTML.ToString
            ' Backslashes are escaped before quotes. Otherwise the backslashes added for the
            ' quotes would be doubled again, so "it's" must become "it\'s" and not "it\\'s".
            sHtml = Replace(sHtml, "\", "\\")
            sHtml = Replace(sHtml, "'", "\'")
            sHtml = Replace(sHtml, """", "\""")

            ' The escaped markup becomes a single-quoted JavaScript string, and jQuery wraps it as
            ' new elements. isotope 'insert' then adds them to #container and lays them out.
            Dim j As String = "var $newItems = $('" & sHtml & "'); $('#container').isotope( 'insert', $newItems );"
            execJSScript(WebBrowser3, j)

            ' The same script runs in the embedded player form's browser, so both grids receive
            ' the same items.
            With frmEmbeddedWMP
                execJSScript(.WebBrowser3, j)
            End With

            ' DoEvents pumps the message loop so the browsers can handle the inserted items before
            ' more markup is built.
            DoEvents()

            vPageHTML.Clear()

            sHtml = ""

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds the drag handle, centred vertically in the item. The top offset is (containerHeight
    ''' minus icon height) / 2, rounded by CInt: a 121px container with a 32px icon gives 44.5,
    ''' which rounds to 44px.
    ''' </summary>
    Private Sub doClipDraggableOverlay(ByRef vPageHTML As StringBuilder, ByVal itmID As String, ByVal containerHeight As Integer)
        vPageHTML.Append("<img id=""" & itmID & "_drag"" class=""ezfp-clipdrag-overlay"" title=""Move position in playlist"" style=""top:" & CInt((containerHeight - My.Resources.drag_icon.Height) / 2) & "px !important"" src=""../graphics/drag-icon.png"">")
    End Sub

    ''' <summary>
    ''' Adds the info overlay. data-id is itmID with "itmplay" removed, so "itmplay42" gives "42".
    ''' When typ is 1 the overlay says "clip" and adds a pencil edit icon; for other values it says
    ''' "video" and shows only the info icon.
    ''' </summary>
    Private Sub doAddClipInfoOverlay(ByRef vPageHTML As StringBuilder, ByVal itmID As String, ByVal typ As Integer)
        vPageHTML.Append("<div id='" & itmID & "_info' class='ezfp-clip-info'>")
        vPageHTML.Append("<span data-id='" & itmID.Replace("itmplay", "").Trim & "' data-typ='" & typ & "' title='show " & If(typ = 1, "clip", "video") & " info, add tags' class='glyphicons glyphicons-info-sign ezfp-vinfo" & If(typ = 1, " ezfp-options-icon-r", "") & "'></span>")
        If typ = 1 Then
            vPageHTML.Append("<span data-id='" & itmID.Replace("itmplay", "").Trim & "' data-typ='" & typ & "' title='edit clip' class='glyphicons glyphicons-pencil ezfp-cedit'></span>")
        End If
        vPageHTML.Append("</div>")
    End Sub

    ''' <summary>
    ''' Adds the clip number badge, plus an empty now-playing span whose id is "vc", then itmID,
    ''' then "_np".
    ''' </summary>
    Private Sub doClipNumberOverlay(ByRef vPageHTML As StringBuilder, ByVal itmID As String, ByVal cnt As Integer)
        vPageHTML.Append("<span id=""" & itmID & "_cnt"" class=""ezfp-clipnumber-overlay hh1bold"">")
        vPageHTML.Append(cnt)
        vPageHTML.Append("</span>")
        vPageHTML.Append("<span class=""ezfp-nowplaying"" id=""vc" & itmID & "_np""></span>")

    End Sub

    ''' <summary>
    ''' typ chooses the data attribute, id and tooltip of the remove button. Case 0 is a video keyed
    ''' by position with a "v" id prefix, case 1 an image keyed by idx with an "i" prefix, and cases
    ''' 2 and 3 use data-rid. Any other typ gives a button with none of these attributes.
    ''' </summary>
    Private Sub doRemoveMediaItemOverlay(ByRef vPageHTML As StringBuilder, ByVal itmID As String, ByVal dataid As Integer, ByVal typ As Integer)
        Dim sDataID As String = ""
        Dim sTitle As String = ""
        Dim sID As String = ""

        Select Case typ
            Case 0
                sDataID = "data-position='" & dataid & "'"
                sTitle = "title='Delete video'"
                sID = "id='v" & itmID & "_remove'"

            Case 1
                sDataID = "data-idx='" & dataid & "'"
                sTitle = "title='Delete image'"
                sID = "id='i" & itmID & "_remove'"

            Case 2
                sDataID = "data-rid='" & dataid & "'"
                sID = "id='" & itmID & "_remove'"
                sTitle = "title='Remove from playlist'"

            Case 3
                sDataID = "data-rid='" & dataid & "'"
                sID = "id='" & itmID & "_remove'"
                sTitle = "title='Delete clip'"

        End Select

        vPageHTML.Append("<span " & sDataID & " " & sID & " class='ezfp-removemediaitem' " & sTitle & "><img class='ezfp-removemediaitem-img' src='../graphics/remove-item.png'></span>")

    End Sub

    ''' <summary>
    ''' Emits script that binds delegated handlers on body, so items inserted later by
    ''' updateIsoPageItems also respond. Every handler except the last is left open for the next
    ''' .on(...) in the chain, and the closing text is appended after the Select.
    ''' </summary>
    Private Sub doAddClipEvents(ByRef vPageHTML As StringBuilder, ByVal typ As Integer)

        vPageHTML.Append("  var ezfpplayvideo = false; ")

        ' Hovering shows the image and info overlays and hides the HD badge; leaving reverses
        ' this. Both do nothing while ezfpDragging is set. The remove and drag controls are shown
        ' only outside the embedded player.
        vPageHTML.Append("  $('body').on('mouseover', 'div.item', function(){ ")
        vPageHTML.Append("      if (!ezfpDragging){ ")
        vPageHTML.Append("   var pid = $(this).attr('data-id'); ")
        vPageHTML.Append("   $('#itmplay' + pid + '_img_overlay').css('visibility','visible');  ")
        vPageHTML.Append("   $('#itmplay' + pid + '_info').css('visibility','visible');  ")
        vPageHTML.Append("   if($('#itmplay' + pid + '_hd').length > 0){$('#itmplay' + pid + '_hd').css('visibility','hidden');}")
        vPageHTML.Append("   if (!isEmbedPlayer){ ")
        vPageHTML.Append("          $('#itmplay' + pid + '_remove').css('visibility','visible');  ")
        vPageHTML.Append("          $('#itmplay' + pid + '_drag').show();  ")
        vPageHTML.Append("   }")
        vPageHTML.Append("      }")
        vPageHTML.Append("  }).on('mouseout', 'div.item', function(){ ")
        vPageHTML.Append("      if (!ezfpDragging){ ")
        vPageHTML.Append("   var pid = $(this).attr('data-id'); ")
        vPageHTML.Append("   $('#itmplay' + pid + '_img_overlay').css('visibility','hidden');  ")
        vPageHTML.Append("   $('#itmplay' + pid + '_info').css('visibility','hidden');  ")
        vPageHTML.Append("   if($('#itmplay' + pid + '_hd').length > 0){$('#itmplay' + pid + '_hd').css('visibility','visible');}")
        vPageHTML.Append("   if (!isEmbedPlayer){ ")
        vPageHTML.Append("          $('#itmplay' + pid + '_remove').css('visibility','hidden');  ")
        vPageHTML.Append("          $('#itmplay' + pid + '_drag').hide();  ")
        vPageHTML.Append("   }")
        vPageHTML.Append("      }")
        ' Clicking a clip sets ezfpplayvideo and clicks the element named by data-pid. The image
        ' handler then plays the clip only when this flag or ezfpalwaysplayvideo is set, and
        ' resets the flag.
        vPageHTML.Append("  }).on('click', '.ezfp_vclip', function(event){ ")
        vPageHTML.Append("      ezfpplayvideo = true; ")
        vPageHTML.Append("      $('#' + $(this).attr('data-pid')).click(); ")
        vPageHTML.Append("      event.stopPropagation(); ")
        vPageHTML.Append("  }).on('click', '.ezfp-vinfo', function(event){ ")
        vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 0); ")
        vPageHTML.Append("      window.external.doVideoPlaylistClipInfo($(this).attr('data-id'), $(this).attr('data-typ'));")
        vPageHTML.Append("      event.stopPropagation(); ")
        vPageHTML.Append("  }).on('click', '.ezfp-cedit', function(event){ ")
        vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 0); ")
        vPageHTML.Append("      window.external.doEditVideoClip();")
        vPageHTML.Append("      event.stopPropagation(); ")
        vPageHTML.Append("  }).on('click', 'span.ezfp-edit-tags-clips', function(event){ ")
        vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 0); ")
        vPageHTML.Append("      window.external.doVideoPlaylistClipInfo($(this).attr('data-id'), $(this).attr('data-typ'), 2);")
        vPageHTML.Append("      event.stopPropagation(); ")
        ' This handler reads data-rid, which the remove button carries only for types 2 and 3.
        vPageHTML.Append("  }).on('click', 'span.ezfp-removemediaitem', function(event){ ")
        vPageHTML.Append("      if (!isEmbedPlayer){ ")
        vPageHTML.Append("          window.external.setcurrentClip($(this).attr('data-rid'), 0); ")
        vPageHTML.Append("          window.external.doRemoveVideoClip();  ")
        vPageHTML.Append("          event.stopPropagation(); ")
        vPageHTML.Append("      }")

        ' In both cases a right-click selects the clip with flag 1 and opens the bookmark menu,
        ' while a plain click only selects it with flag 0. Any other typ adds no handlers here,
        ' and the chain is still closed below.
        Select Case typ
            Case 0
                vPageHTML.Append("  }).on('contextmenu', 'div.ezfp-iso-detail', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 1); ")
                vPageHTML.Append("      window.external.showBookmarkMenu(1); ")
                vPageHTML.Append("      event.stopPropagation(); ")
                vPageHTML.Append("  }).on('click', 'div.ezfp-iso-detail', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 0); ")
                vPageHTML.Append("      event.stopPropagation(); ")
                vPageHTML.Append("  }).on('click', 'img.ezfp-vclip1', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).parents('div.ezfp-iso-detail').last().attr('data-id'), 0); ")
                vPageHTML.Append("      if(ezfpplayvideo || ezfpalwaysplayvideo){ ")
                vPageHTML.Append("          ezfpplayvideo = false; ")
                ' For type 0, playback takes data-vid and data-id from the outermost detail div,
                ' with mode 0.
                vPageHTML.Append("          window.external.playVideoChapter($(this).parents('div.ezfp-iso-detail').last().attr('data-vid'), $(this).parents('div.ezfp-iso-detail').last().attr('data-id'), 0); ")
                vPageHTML.Append("      } ")
                vPageHTML.Append("      event.stopPropagation(); ")

            Case 1
                vPageHTML.Append("  }).on('contextmenu', 'div.ezfp-iso-detail', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 1); ")
                vPageHTML.Append("      window.external.showBookmarkMenu($(this).attr('data-type')); ")
                vPageHTML.Append("      event.stopPropagation(); ")
                vPageHTML.Append("  }).on('click', 'div.ezfp-iso-detail', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).attr('data-id'), 0); ")
                vPageHTML.Append("      event.stopPropagation(); ")
                vPageHTML.Append("  }).on('click', 'img.ezfp-vclip1', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).parents('div.ezfp-iso-detail').last().attr('data-id'), 0); ")
                vPageHTML.Append("      if(ezfpplayvideo || ezfpalwaysplayvideo){ ")
                vPageHTML.Append("          ezfpplayvideo = false; ")
                ' For type 1, the first image plays its own data-vid with chapter -1, and the
                ' second image passes its data-rid1, both with mode 1.
                vPageHTML.Append("          window.external.playVideoChapter($(this).attr('data-vid'), -1, 1); ")
                vPageHTML.Append("      } ")
                vPageHTML.Append("      event.stopPropagation(); ")
                vPageHTML.Append("  }).on('click', 'img.ezfp-vclip2', function(event){ ")
                vPageHTML.Append("      window.external.setcurrentClip($(this).parents('div.ezfp-iso-detail').last().attr('data-id'), 0); ")
                vPageHTML.Append("      if(ezfpplayvideo || ezfpalwaysplayvideo){ ")
                vPageHTML.Append("          ezfpplayvideo = false; ")
                vPageHTML.Append("          window.external.playVideoChapter($(this).attr('data-vid'), $(this).attr('data-rid1'), 1); ")
                vPageHTML.Append("      } ")
                vPageHTML.Append("      event.stopPropagation(); ")
        End Select
        vPageHTML.Append("  }); ")

    End Sub

    ''' <summary>
    ''' Redraws whichever view is showing, checking the clips page before the playlist page. It does
    ''' nothing when the browser is hidden or neither flag is set.
    ''' </summary>
    Public Sub updateBookmarkPlaylistDisplay()
        If WebBrowser3.Visible Then
            If bShowingVideoClips Then
                doRaiseVideoClipsPageEvent()

            ElseIf bShowingPlaylist Then
                doRaiseVideoPlaylistPageEvent(currentplaylist)

            End If
        End If
    End Sub
End Class
