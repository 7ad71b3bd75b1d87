' Builds the HTML for video clip items on the clips and playlist pages and keeps the shared
' g_ezfpVideoObject dictionary in step with what is shown. createBookmarkItem registers each clip
' through addToVideoClipCollection before writing its markup, so the thumbnail remake and the
' clip-number overlay can read that entry. In playlist view it also writes a details table through
' doGenerateVideoClipDetails. The delete routines walk the same dictionary for entries marked
' selected, remove database rows and files, and tell both embedded browsers to drop each item by
' its ID. Thumbnail refreshes reach a loaded page through script that swaps an img src found by
' its "itmplay" ID.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports MadMilkman.Ini
Imports System.Data.Entity
Imports System.Data.SqlServerCe
Imports ExpTreeLib
Imports Microsoft.WindowsAPICodePack.Shell
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Appends one clip tile to vPageHTML. clipsPageView 2 gives the playlist layout: the thumbnail
    ''' sits in a floated div beside a details table. Any other value puts a short description under
    ''' the thumbnail.
    ''' </summary>
    Private Sub createBookmarkItem(ByRef vPageHTML As System.Text.StringBuilder, ByRef ID As Integer, ByRef vID As Integer, ByRef fullpath As String, ByRef filename As String, ByRef checksum As String, ByRef starttime As Integer, ByRef endtime As Integer, ByRef description As String, clipChecksum As String, Optional forcethumb As Boolean = False)
        ' The display setting is a percentage, so 150 becomes a scale factor of 1.5.
        Dim thumbSize As Double = doGetWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips).thumbSize / 100
        ' The tile is 80% of the configured video thumbnail size, then scaled. With a width
        ' setting of 200 and a factor of 1.5, CInt(200 * 0.8) = 160, and the markup uses CInt(160
        ' * 1.5) = 240 px.
        Dim tnWdth As Integer = CInt(frmSettings.txtVidThumbWidth.Text * 0.8)
        Dim tnHght As Integer = CInt(frmSettings.txtVidThumbHeight.Text * 0.8)
        Dim backColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 10, True))
        Dim selectedBackColor = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 20, True))

        If Not frmSettings.chkVideoBorder.Checked Then
            backColor = "#" & g_programColors.cPageBackcolor
            selectedBackColor = "#" & g_programColors.cPageBackcolor
        End If

        Dim THUMBNAIL As String = ""
        ' A result equal to EZFP_THUMBNAIL_NONE_LOCAL means there is no local thumbnail image to
        ' show yet.
        Dim resThumbName As String = resizeClipThumb(ezfpVideoClipFolder & ID & ".jpg", forcethumb, "", True, False, "", -1)
        Dim dID As String = "itmplay" & ID
        ' Registration has to come before the ContainsKey check below. Otherwise a clip seen for
        ' the first time would have no entry to remake its thumbnail from.
        addToVideoClipCollection(ID, vID, fullpath, filename, checksum, starttime, endtime, description)
        If resThumbName.Equals(EZFP_THUMBNAIL_NONE_LOCAL) Then
            If g_ezfpVideoObject.ContainsKey(ID) Then
                doRemakeVideoClipThumbnail(g_ezfpVideoObject(ID), True, False)
                ' The resize is asked again so that the tile points at the freshly remade image
                ' rather than the no-thumbnail marker.
                resThumbName = resizeClipThumb(ezfpVideoClipFolder & ID & ".jpg", forcethumb, "", True, False, "", -1)
            End If
        End If

        vPageHTML.Append("<div class=""item ezfp-iso-detail " & If(clipsPageView = 2, "playlist_item ", "") & "bookmark_div mediaitem mediaitemtext ezfp-hover-image-container ezfp-vc" & ID & """ id=""ezfp-vc" & ID & """ ")
        vPageHTML.Append(" data-id='" & ID & "' ")
        vPageHTML.Append(" data-vid='" & vID & "' ")
        ' The IDs and start time go out as data attributes on the tile; starttime is a whole
        ' number of seconds, so it is written unquoted.
        vPageHTML.Append(" data-starttime=" & starttime & " ")
        vPageHTML.Append(">")

        vPageHTML.Append("<span id='ezfp-vc" & ID & "'></span>")


        If clipsPageView = 2 Then
            vPageHTML.Append("<div class='playlist_thumb' style='float:left;'>")

        End If

        vPageHTML.Append("<span class='ezfp-media-img-container' style='height:" & CInt(tnHght * thumbSize) & "px; width:" & CInt(tnWdth * thumbSize) & "px;'>")
        ' The description is user text placed inside an attribute, so it is HTML-encoded before
        ' use.
        vPageHTML.Append("<IMG id='" & dID & "_img' class='cimg ezfp-vclip1 ezfp-hover-image ezfp-video-img' title=""" & System.Net.WebUtility.HtmlEncode(description) & """ ")
        vPageHTML.Append(" height=" & CInt(tnHght * thumbSize) & " width=" & CInt(tnWdth * thumbSize) & " src=""" & resThumbName & """>")

        createVideoHoverPlayIcon(vPageHTML, dID & "_img_overlay", dID & "_img", "play video", thumbSize, tnWdth, tnHght)

        ' Count is read after the registration above. If the collection was empty and this ID is
        ' new, the clip gets number 1.
        doClipNumberOverlay(vPageHTML, dID, g_ezfpVideoObject.Count)
        doRemoveMediaItemOverlay(vPageHTML, dID, ID, 3)

        vPageHTML.Append("<span class='ezfp-clipspan' style='width:" & CInt(tnWdth * thumbSize) & "px; background: url(../graphics/black75.png); z-index:99;'>&nbsp;</span>")

        ' Start and end seconds are shown as a duration range over the thumbnail.
        vPageHTML.Append("<span class='ezfpmediacount ezfp-clipoverlay-1 ezfp-clipoverlay-wf'>" & convertSecondsToDuration(starttime, False, False) & " - " & convertSecondsToDuration(endtime, False, False) & "</span>")

        doAddClipInfoOverlay(vPageHTML, dID, 1)
        vPageHTML.Append("</span>")  'end image container


        If clipsPageView = 2 Then
            vPageHTML.Append("</div>")
            vPageHTML.Append("<div class='playlist_details playlist_details_on'>")
            doGenerateVideoClipDetails(vPageHTML, description, ID, vID, -1)
            vPageHTML.Append("</div>")
        Else
            vPageHTML.Append("<div id='" & ID & "_desc' class='ezfp-videoclip-desc' style='width:" & CInt(tnWdth * thumbSize) & "px;'>" & System.Net.WebUtility.HtmlEncode(description) & "</div>")
        End If
        vPageHTML.Append("</div>") 'end bookmark div
    End Sub

    ''' <summary>
    ''' Writes the playlist-view detail panel: the clip name, then table rows for playlists, tags
    ''' and cast. tags and cast start empty, are handed to doGetVideoClipTagInfo, and are appended
    ''' afterwards as HTML.
    ''' </summary>
    Private Sub doGenerateVideoClipDetails(ByRef vPageHTML As System.Text.StringBuilder, ByRef clipDescription As String, ByRef ID As Integer, ByRef vID As Integer, Optional playlistid As Integer = -1)
        Dim tags As String = ""
        Dim cast As String = ""
        doGetVideoClipTagInfo(clipDescription, ID, tags, cast, playlistid)

        vPageHTML.Append("<div class='ezfpvideoname ezfp-dtl2'>" & System.Net.WebUtility.HtmlEncode(clipDescription) & "</div>")

        vPageHTML.Append("<table class='tbmedia-details'>")

        vPageHTML.Append("<tr class='ezfp-dplaylists' style='display:table-row;'><td class='ezfp-mdl' width='30%'>Playlists" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='playlistdetails scrolltheme' id='clipdetails_" & ID & "_playlists'>")
        vPageHTML.Append(doGetPlaylistDescriptionByID(ID, mediaTypes.clips))
        vPageHTML.Append("</div></td></tr>")

        vPageHTML.Append("<tr class='ezfp-dtags'><td class='ezfp-mdl' valign='top' width='10%'>Tags" & EZFP_SEP)
        ' While a playlist is shown, the handlers target playlistid instead of the clip ID.
        ' createBookmarkItem always passes -1 here.
        vPageHTML.Append(doCreateAddTag("onclick='window.external.setcurrentClip(" & If(bShowingPlaylist, playlistid, ID) & ", 0); window.external.doAddNewTagToMedia(5); window.event.cancelBubble = true;'", "add tag"))
        vPageHTML.Append(doCreateEditTagsViaInfoForClips("data-id='" & If(bShowingPlaylist, playlistid, ID) & "' data-typ='1'", "", "edit tags"))
        vPageHTML.Append("</td>")
        vPageHTML.Append("<td class='ezfp-md' width='90%' style='vertical-align:top;'>")
        ' The ID goes into a class name, not an element id, so page script must select this block
        ' by class.
        vPageHTML.Append("<div class='ezfp-tagdetail advanced_tags scrolltheme clipdetails_" & ID & "_tags'>")
        vPageHTML.Append(tags)
        vPageHTML.Append("</div>")
        vPageHTML.Append("</td></tr>")

        vPageHTML.Append("<tr class='ezfp-dcast'><td class='ezfp-mdl' valign='top' width='10%'>Cast" & EZFP_SEP)
        vPageHTML.Append(doCreateAddTag("onclick='window.external.setcurrentClip(" & If(bShowingPlaylist, playlistid, ID) & ", 0); window.external.doAddNewTagToMedia(5); window.event.cancelBubble = true;'", "add cast"))
        vPageHTML.Append(doCreateEditTagsViaInfoForClips("data-id='" & If(bShowingPlaylist, playlistid, ID) & "' data-typ='1'", "", "edit cast"))
        vPageHTML.Append("</td>")
        vPageHTML.Append("<td class='ezfp-md' width='90%' style='vertical-align:top;'>")
        vPageHTML.Append("<div class='ezfp-tagdetail advanced_tags scrolltheme clipdetails_" & ID & "_cast'>")
        vPageHTML.Append(cast)
        vPageHTML.Append("</div>")
        vPageHTML.Append("</td></tr>")
        vPageHTML.Append("</table>")

    End Sub
    ''' <summary>
    ''' Chooses the parent video for a clip from three sources. The checksum sentinel
    ''' "EZFPSHOWCLIPS" marks a listing of clips from many videos. There, a vID of -1 means the
    ''' parent is looked up by clip ID (first row used), and any other vID uses the passed values.
    ''' Outside that listing, the current video's properties are used. A null checksum is stored as
    ''' "".
    ''' </summary>
    Private Sub addToVideoClipCollection(ByRef ID As Integer, ByRef vID As Integer, ByRef fullpath As String, ByRef filename As String, ByRef checksum As String, ByRef starttime As Integer, ByRef endtime As Integer, ByRef description As String)
        Dim myvid As Integer
        Dim myviddesc As String
        Dim mychecksum As String

        If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
            If vID = -1 Then
                With getVideoClipInfoByClipId(ID)(0)
                    myvid = .ID
                    myviddesc = .fullpath & .filename
                    mychecksum = If(IsNothing(.checksum), "", .checksum)
                End With
            Else
                myvid = vID
                myviddesc = fullpath & filename
                mychecksum = If(IsNothing(checksum), "", checksum)
            End If
        Else
            myvid = g_VideoClipvideoProps.ID
            myviddesc = g_VideoClipvideoProps.fullpath & g_VideoClipvideoProps.fileName
            mychecksum = If(IsNothing(g_VideoClipvideoProps.checksum), "", g_VideoClipvideoProps.checksum)
        End If
        Dim ezfpVideoObject As ezfpVideoObject = New ezfpVideoObject

        ezfpVideoObject.isclip = True
        ezfpVideoObject.videoid = myvid
        ezfpVideoObject.videoname = myviddesc
        ezfpVideoObject.checksum = mychecksum
        ezfpVideoObject.clipid = ID
        ezfpVideoObject.clipname = description
        ezfpVideoObject.starttime = starttime
        ezfpVideoObject.endtime = endtime
        ezfpVideoObject.thumbname = ezfpVideoClipFolder & ID & ".jpg"
        ' Command 1 only adds when the key is absent, so rendering the same clip again leaves the
        ' existing entry and its fields untouched.
        doUpdateVideoClipObjectToCollection(ID, 1, ezfpVideoObject)

    End Sub
    ''' <summary>
    ''' Command 1 adds and command 2 removes; any other value changes nothing in the dictionary. The
    ''' random-video state is cleared on every call, whatever the command.
    ''' </summary>
    Private Sub doUpdateVideoClipObjectToCollection(ByRef ID As Integer, ByVal cmd As Integer, Optional ByRef ezfpVideoObject As ezfpVideoObject = Nothing)
        Select Case cmd
            Case 1
                If Not g_ezfpVideoObject.ContainsKey(ID) Then
                    g_ezfpVideoObject.Add(ID, ezfpVideoObject)
                End If
            Case 2
                If g_ezfpVideoObject.ContainsKey(ID) Then
                    g_ezfpVideoObject.Remove(ID)
                End If
        End Select
        ezfpRandomVideo.clear()
    End Sub

    ''' <summary>
    ''' Runs only when a clip is selected (key above 0). The confirmation is shown only when more
    ''' than one clip is selected, so a single clip is removed without asking.
    ''' </summary>
    Public Sub deleteFromPlaylist()
        If selectedVideoClipKey > 0 Then
            Dim numClips As Integer = getNumberOfSelectedClips()
            If numClips > 1 Then
                If frmEZFPMessageBox.showEZFPMsgBox("Remove " & If(numClips <= 1, IIf(g_ezfpVideoObject(selectedVideoClipKey).isclip, g_ezfpVideoObject(selectedVideoClipKey).clipname, splitFileAndPath(g_ezfpVideoObject(selectedVideoClipKey).videoname, False)), "these " & numClips & " clips") & " from the playlist?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' The loop walks backwards because each match is removed from the dictionary inside
            ' the loop, and going forwards would shift later entries past the index.
            For idx As Integer = g_ezfpVideoObject.Count - 1 To 0 Step -1
                Dim key As Integer = g_ezfpVideoObject.Keys(idx)
                If g_ezfpVideoObject(key).selected Then
                    displayStatus("Removing: " & If(IsNothing(g_ezfpVideoObject(key).clipname), g_ezfpVideoObject(key).videoname, g_ezfpVideoObject(key).clipname), False, -1, False)
                    ' In this view the dictionary key is the videoplaylists row ID, not the clip
                    ' ID.
                    ExecSQL("DELETE videoplaylists WHERE ID = " & key)

                    doUpdateVideoClipObjectToCollection(key, 2)

                    execJSScript(WebBrowser3, "removeIsotopeItem('" & key & "');")
                    execJSScript(frmEmbeddedWMP.WebBrowser3, "removeIsotopeItem('" & key & "');")
                End If
            Next idx
            selectedVideoClipKey = -1

            ' The remaining items are reordered before the playlist list is rebuilt from the
            ' database.
            doReoderPlaylistItems(currentplaylist, False)

            InitPlaylists()
            displayStatus("", False, -1, False)
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected clip: its database row, its playlist links, both thumbnail files and
    ''' its tile in the browsers. Entries stay in the dictionary during the loop, so forward
    ''' iteration by index is safe here.
    ''' </summary>
    Public Sub deleteBookmark()
        Dim bPlaylistChange As Boolean
        Dim numClips As Integer = getNumberOfSelectedClips()
        If numClips > 1 Then
            If frmEZFPMessageBox.showEZFPMsgBox("Delete " & If(numClips > 1, "these " & numClips & " clips?", "clip '" & g_ezfpVideoObject(selectedVideoClipKey).clipname & "'?"), MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If


        bPlaylistChange = False
        For idx As Integer = 0 To g_ezfpVideoObject.Count - 1
            Dim key As Integer = g_ezfpVideoObject.Keys(idx)
            If g_ezfpVideoObject(key).selected Then
                displayStatus("Removing: " & g_ezfpVideoObject(key).clipname, False, -1, False)

                ' Clip info is read before the row is deleted, so the parent video's checksum and
                ' ID are still available for the bookmark flag below.
                Dim clips As List(Of movies) = getVideoClipInfoByClipId(g_ezfpVideoObject(key).clipid)


                ExecSQL("DELETE videoclips WHERE ID = " & g_ezfpVideoObject(key).clipid)

                ' Once any clip has touched a playlist the flag stays True, so playlists are
                ' rebuilt once, after the loop.
                bPlaylistChange = doDeleteClipFromPlaylist(g_ezfpVideoObject(key).clipid) Or bPlaylistChange

                KillFiles(ezfpVideoClipFolder & g_ezfpVideoObject(key).clipid & ".jpg", False)
                ' Both the full-size image and its "thumb_" variant are removed.
                KillFiles(ezfpVideoClipFolder & "thumb_" & g_ezfpVideoObject(key).clipid & ".jpg", False)

                ' With clips from many videos listed, the flag follows the chapters left on that
                ' video. Otherwise the collection still holds the deleted entries, so Count less
                ' the selected count is what remains.
                If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                    toggleBookmarkFlag(If(getTotalChapterCount(clips(0).checksum) > 0, True, False), clips(0).ID)
                Else
                    ' Example: with 5 entries and 2 selected, 5 - 2 = 3 remain, so the video keeps
                    ' its bookmark flag.
                    toggleBookmarkFlag(If(g_ezfpVideoObject.Count() - numClips > 0, True, False), clips(0).ID)
                End If

                ' The main browser only holds clip tiles on the playlist and clip pages. The
                ' embedded player's browser is updated every time.
                If bShowingPlaylist Or bShowingVideoClips Then
                    execJSScript(WebBrowser3, "removeIsotopeItem('" & g_ezfpVideoObject(key).clipid & "');")
                End If

                execJSScript(frmEmbeddedWMP.WebBrowser3, "removeIsotopeItem('" & g_ezfpVideoObject(key).clipid & "');")
            End If
        Next idx

        ' Numbering is redone because deleted tiles leave gaps in the clip-number overlays.
        reNumberClipDisplay()
        selectedVideoClipKey = -1
        If bPlaylistChange Then
            InitPlaylists()
        End If
        displayStatus("", False, -1, False)
    End Sub

    Public Sub remakeBookmarkThumb()
        If frmEZFPMessageBox.showEZFPMsgBox("Remake the thumbnail for this clip?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ' The remake works on the entry for the currently selected key, so a clip must be
            ' selected first.
            doRemakeVideoClipThumbnail(g_ezfpVideoObject(selectedVideoClipKey), False, False)
        End If

    End Sub

    ''' <summary>
    ''' Accepts a bare ID or one already carrying the "itmplay" prefix. It targets the "_img"
    ''' element written by createBookmarkItem; the null check and try/catch make the script do
    ''' nothing when that tile is not on the page.
    ''' </summary>
    Public Sub doUpdateClipThumbnailByID(ByVal id As String, ByVal converted As String)
        If Not id.StartsWith("itmplay") Then
            id = "itmplay" & id
        End If
        execJSScript(WebBrowser3, "try{var pElement = document.getElementById(""" & id & "_img"");if (pElement != null){pElement.src = """ & converted & """;}}catch(e){}")
        execJSScript(frmEmbeddedWMP.WebBrowser3, "try{var pElement = document.getElementById(""" & id & "_img"");if (pElement != null){pElement.src = """ & converted & """;}}catch(e){}")
    End Sub
    Public Sub updateClipThumbnailOnPage(clipid As String, id As String, isClip As Boolean)
        Dim converted As String
        Dim tn As String
        Dim uriPath As Uri
        ' The resized thumbnail path is forced to be rebuilt, then turned into a file URI the
        ' browser can load.
        uriPath = New Uri(resizeClipThumb(ezfpVideoClipFolder & clipid & ".jpg", True, "", isClip, False, "", -1))
        tn = uriPath.AbsoluteUri

        ' A random query string makes the browser fetch the image again instead of reusing its
        ' cached copy, giving for example ".../7.jpg?523".
        converted = tn & "?" & getRnd(1000, True)
        doUpdateClipThumbnailByID(id, converted)


    End Sub


    Public Sub configureChapterSettings()
        displaySettings(68, Me)
    End Sub

    Public Sub EmbedPlayerFullScreen()
        ' The embedded player goes full screen only when the always-fullscreen setting is checked;
        ' otherwise its state is left alone.
        If frmSettings.chkAlwaysFullscreen.Checked Then
            frmEmbeddedWMP.toggleFullScreen(True)
        End If
    End Sub
End Class
