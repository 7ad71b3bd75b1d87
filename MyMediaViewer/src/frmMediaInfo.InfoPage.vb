' Builds the HTML fragment shown in the form's media-details pane, and handles the events and
' script calls of its embedded browsers. doBuildInfoPage picks a layout from the ID prefix and the
' current media type. It fills an HTML table with counts from cached folder-count strings,
' database queries or the file system, or with per-item details, and appends the result to the
' caller's MediaInfoDetails. The short public methods forward page actions to frmMain or global
' helpers; doSetContentRating is what the rating stars' onclick reaches through window.external. A
' background worker computes advanced image details off the UI thread and injects them into the
' page. The TMDb browser's load event records the loaded address and classifies the TMDb page.
Imports System.Data.EntityClient
Imports System.Linq
Imports System.ComponentModel
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Text
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    'Media Info Global Variables

    'TMDB Media Info Objects

    Public Sub doBuildInfoPage(ByVal ID As String, Optional ByVal blankit As Boolean = False, Optional ByVal ratingonly As Boolean = False, Optional ByVal fcntid As String = "", Optional ByVal isFolderNode As Boolean = False, Optional ByRef _MediaInfoDetails As MediaInfoDetails = Nothing)
        ' Output leaves this method only at CLEANUP, appended to _MediaInfoDetails.displayHTML;
        ' with no MediaInfoDetails passed the HTML is built and discarded. GoTo ENDTABLE closes
        ' the table and span, while GoTo CLEANUP skips that for paths that closed their own markup
        ' or emitted nothing.
        Dim sHTML As New System.Text.StringBuilder
        ' A blank or all-space ID returns at once without appending anything, not even an empty
        ' fragment.
        If ID.Trim.Length = 0 Then
            Exit Sub
        End If
        ' The folder-node check comes before blankit and ratingonly, so it wins over both flags.
        ' It writes a complete table of its own and jumps straight to CLEANUP.
        If isFolderNode Then
            sHTML.Append("<span class='tdf'>")
            sHTML.Append("<table width='100%' border=0>")

            Dim totalcount As Integer = 0
            ' Both folder prefixes are removed, so a folder node may carry either one; the
            ' trailing slash is then made sure so the LIKE pattern stops at a folder boundary.
            Dim folder As String = ID.Replace(EZFP_CONTENT_FOLDER, "").Replace(EZFP_CONTENT_MULTIPLEFOLDERS, "")
            folder = addSlash(folder)

            ' The LIKE pattern is the slash-terminated folder followed by %, so it counts every video
            ' whose path starts with it, subfolders included (on Linux stored natively, "/a/b/c\"
            ' under "/a/b\"), and none of a sibling folder whose name merely starts the same.
            totalcount = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM movies where fullpath like {0} ESCAPE '!' OR fullpath like {1} ESCAPE '!'", escapeLikePattern(folder) & "%", escapeLikePattern(getNativePath(folder)) & "%")(0)
            sHTML.Append("<tr><td width='40%' valign='top'><b>Folder" & EZFP_SEP & "</b></td><td width='60%'>" & folder & "</td></tr>")
            ' The all-optional "#" format groups digits, e.g. 1234567 becomes "1,234,567" with a
            ' comma-grouping culture, but a count of 0 formats as an empty string, so the cell
            ' appears blank.
            sHTML.Append("<tr><td width='40%' valign='top'><b>Total Videos" & EZFP_SEP & "</b></td><td width='60%'>" & Format(totalcount, "###,###,###,###") & "</td></tr>")

            sHTML.Append("</table>")
            sHTML.Append("</span>")

            GoTo CLEANUP
        End If

        ' blankit yields an empty fragment with no table at all.
        If blankit = True Then
            sHTML.Append("")
            GoTo CLEANUP
        End If

        sHTML.Append("<span class='tdf'>")
        sHTML.Append("<table width='100%' border=0>")

        ' Rating-only layout: five stars built with rating 0 and an onclick that passes -1 as the
        ' content ID, then ENDTABLE closes the table.
        If ratingonly = True Then

            sHTML.Append("<tr><td width='40%'><b>Rating" & EZFP_SEP & "</b></td><td width='60%'>")
            For x = 1 To 5
                sHTML.Append("<img class='cimg info-star' id='rating_img" & x & "' onclick='window.external.doSetContentRating(" & x & ", -1);' src='../graphics/" & frmMain.getRatingImg(x, 0, False) & "'>")
            Next
            sHTML.Append("</td></tr>")
            GoTo ENDTABLE
        End If

        ' The remaining layouts depend on mediaType; any type other than Videos or Images leaves
        ' just the empty table.
        Dim scntfolder As String
        Dim scategory As String
        Dim ifoldercnt As Integer = 0
        Dim ifilecnt As Integer = 0
        Select Case mediaType
            Case MediaTypes_e.Videos
                ' Single folder: the video count is first parsed from the cached count string for
                ' fcntid, e.g. "12 videos" loses its words and "12" converts to 12; an unparsable
                ' string throws inside the Try and leaves 0.
                If ID.StartsWith(EZFP_CONTENT_FOLDER) Then
                    scntfolder = ID.Replace(EZFP_CONTENT_FOLDER, "")
                    If fcntid.Length > 0 Then
                        If g_vidFolderCount.ContainsKey(fcntid) Then
                            Try
                                ifilecnt = CInt(g_vidFolderCount.Item(fcntid).count.Replace("videos", "").Replace("folders", "").Trim)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' A zero count, whether from an empty fcntid, a missing cache entry, a failed
                    ' parse or a real zero, falls back to the database. This query matches
                    ' fullpath exactly, so subfolders are not counted, unlike the LIKE queries.
                    If ifilecnt = 0 Then
                        ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM movies where fullpath = {0}", scntfolder)(0)
                    End If
                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scntfolder
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Videos" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                ElseIf ID.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                    ' Folder group: the folder count comes from the cache string, or else from a
                    ' live directory listing.
                    scntfolder = ID.Replace(EZFP_CONTENT_MULTIPLEFOLDERS, "")
                    If fcntid.Length > 0 Then
                        If g_vidFolderCount.ContainsKey(fcntid) Then
                            Try
                                ifoldercnt = CInt(g_vidFolderCount.Item(fcntid).count.Replace("videos", "").Replace("folders", "").Trim)
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    If ifoldercnt = 0 Then
                        ' GetDirectories returns only immediate subfolders. A missing or
                        ' inaccessible folder throws, and nothing here catches it.
                        ifoldercnt = Directory.GetDirectories(scntfolder & "\").Length
                    End If

                    scategory = ""
                    ' The category for the file count comes from the current video navigation. In
                    ' the favorites view it is instead derived from the folder path, so
                    ' getCategoryIdByName gets a name derived from the path.
                    scategory = currentvnavData.category
                    If scategory.Equals(EZFP_FAVORITE_FOLDERS) Then
                        scategory = frmMain.doGetCategoryFromMediaPath(scntfolder, MediaTypes_e.Videos)
                    End If

                    ' The folder and its subfolders (stored natively on Linux), not a sibling
                    ' whose name starts the same.
                    ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM movies WHERE (fullpath like {0} ESCAPE '!' OR fullpath like {2} ESCAPE '!') AND categoryid = {1}", escapeLikePattern(addSlash(scntfolder)) & "%", getCategoryIdByName(scategory, MediaTypes_e.Videos), escapeLikePattern(getNativePath(addSlash(scntfolder))) & "%")(0)

                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scntfolder
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Folders" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifoldercnt, "###,###,###,###") & "</td></tr>")
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Vidoes" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                ElseIf ID.StartsWith(EZFP_CONTENT_CATEGORY) Then
                    ' Category node: the category name is the ID with its prefix removed, and it
                    ' also becomes the header.
                    scategory = ID.Replace(EZFP_CONTENT_CATEGORY, "")
                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scategory
                    End If

                    If fcntid.Length > 0 Then
                        If g_vidFolderCount.ContainsKey(fcntid) Then
                            Try
                                ' When the cached string mentions folders, its number is the
                                ' folder count and the videos are counted by category in the
                                ' database. Otherwise the cached number is already the video
                                ' count. Without a usable cache entry the count stays 0 and shows
                                ' blank.
                                If g_vidFolderCount.Item(fcntid).count.Contains("folders") Then
                                    ifoldercnt = CInt(g_vidFolderCount.Item(fcntid).count.Replace("videos", "").Replace("folders", "").Trim)
                                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Folders" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifoldercnt, "###,###,###,###") & "</td></tr>")
                                    ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM movies WHERE categoryid = {0}", getCategoryIdByName(scategory, MediaTypes_e.Videos))(0)
                                Else
                                    ifilecnt = CInt(g_vidFolderCount.Item(fcntid).count.Replace("videos", "").Replace("folders", "").Trim)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Videos" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                Else
                    ' Any other ID is a single video. In playlist or clip views, or with no grid
                    ' rows selected, only this ID is detailed. With rows selected, every entry in
                    ' g_videoSelectedParams is rendered and ID itself is not used.
                    ' doGetVideoInfoDetails appends into the same sHTML.
                    If bShowingPlaylist Or bShowingVideoClips Then
                        doGetVideoInfoDetails(sHTML, ID, 1, _MediaInfoDetails)
                    Else
                        If frmMain.videogrid_getSelectedGridRowsCount = 0 Then
                            doGetVideoInfoDetails(sHTML, ID, 1, _MediaInfoDetails)
                        Else
                            '-----------------------------------------------------------------------------
                            'Now display the additional information for each of the loaded media files
                            '-----------------------------------------------------------------------------
                            For x = 0 To g_videoSelectedParams.Count - 1
                                Dim params As videoSelectedParams = g_videoSelectedParams.Item(g_videoSelectedParams.Keys(x))
                                doGetVideoInfoDetails(sHTML, params.ID, 1, _MediaInfoDetails)
                            Next
                        End If
                    End If
                End If

            ' The image branches mirror the video ones, using g_imgFolderCount, the pictures table
            ' and "images" as the word removed from cached counts.
            Case MediaTypes_e.Images
                If ID.StartsWith(EZFP_CONTENT_FOLDER) Then
                    scntfolder = ID.Replace(EZFP_CONTENT_FOLDER, "")
                    If fcntid.Length > 0 Then
                        If g_imgFolderCount.ContainsKey(fcntid) Then
                            Try
                                ifilecnt = CInt(g_imgFolderCount.Item(fcntid).count.Replace("images", "").Replace("folders", "").Trim)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    If ifilecnt = 0 Then
                        ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures where fullpath = {0}", scntfolder)(0)
                    End If
                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scntfolder
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Images" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                ElseIf ID.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                    scntfolder = ID.Replace(EZFP_CONTENT_MULTIPLEFOLDERS, "")

                    If fcntid.Length > 0 Then
                        If g_imgFolderCount.ContainsKey(fcntid) Then
                            Try
                                ifoldercnt = CInt(g_imgFolderCount.Item(fcntid).count.Replace("images", "").Replace("folders", "").Trim)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    If ifoldercnt = 0 Then
                        ifoldercnt = Directory.GetDirectories(scntfolder & "\").Length
                    End If

                    scategory = ""
                    scategory = currentinavData.category
                    ' Unlike videos, images also map the quick-access view back to a category from
                    ' the folder path.
                    If scategory.Equals(EZFP_FAVORITE_FOLDERS) Or scategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        scategory = frmMain.doGetCategoryFromMediaPath(scntfolder, MediaTypes_e.Images)
                    End If

                    ' The folder and its subfolders (stored natively on Linux), not a sibling
                    ' whose name starts the same.
                    ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures WHERE (fullpath like {0} ESCAPE '!' OR fullpath like {2} ESCAPE '!') AND categoryid = {1}", escapeLikePattern(addSlash(scntfolder)) & "%", getCategoryIdByName(scategory, MediaTypes_e.Images), escapeLikePattern(getNativePath(addSlash(scntfolder))) & "%")(0)

                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scntfolder
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Folders" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifoldercnt, "###,###,###,###") & "</td></tr>")
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Images" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                ElseIf ID.StartsWith(EZFP_CONTENT_CATEGORY) Then
                    scategory = ID.Replace(EZFP_CONTENT_CATEGORY, "")
                    If Not IsNothing(_MediaInfoDetails) Then
                        _MediaInfoDetails.header = scategory
                    End If
                    If fcntid.Length > 0 Then
                        If g_imgFolderCount.ContainsKey(fcntid) Then
                            Try
                                If g_imgFolderCount.Item(fcntid).count.Contains("folders") Then
                                    ifoldercnt = CInt(g_imgFolderCount.Item(fcntid).count.Replace("images", "").Replace("folders", "").Trim)
                                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Folders" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifoldercnt, "###,###,###,###") & "</td></tr>")
                                    ifilecnt = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures WHERE categoryid = {0}", getCategoryIdByName(scategory, MediaTypes_e.Images))(0)
                                Else
                                    ifilecnt = CInt(g_imgFolderCount.Item(fcntid).count.Replace("images", "").Replace("folders", "").Trim)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    sHTML.Append("<tr><td width='40%' valign='top'><b>Total Images" & EZFP_SEP & "</b></td><td width='60%'>" & Format(ifilecnt, "###,###,###,###") & "</td></tr>")
                Else
                    ' Single image: the row is looked up by file name and folder, both split from
                    ' ID. The whole list is stored in imageDetails, but only the first row is
                    ' rendered.
                    Dim sSQL As String = "SELECT * FROM pictures WHERE filename = {0} and fullpath = {1}"
                    Dim pictureL As List(Of pictures) = getImagesBySQLHelper(sSQL, splitFileAndPath(ID), splitFileAndPath(ID, True))

                    If pictureL.Count > 0 Then
                        If Not IsNothing(_MediaInfoDetails) Then
                            _MediaInfoDetails.imageDetails = pictureL
                        End If

                        ' Null rating, width and height show as 0, e.g. a picture with no stored
                        ' size reads "0w x 0h".
                        Dim srating As String = IIf(isNull(pictureL(0).rating), 0, pictureL(0).rating)
                        Dim imgw As Integer = IIf(isNull(pictureL(0).width), 0, pictureL(0).width)
                        Dim imgh As Integer = IIf(isNull(pictureL(0).height), 0, pictureL(0).height)
                        sHTML.Append("<tr><td width='40%'><b>Date" & EZFP_SEP & "</b></td><td width='60%'>" & CType(pictureL(0).filedate, Date).ToShortDateString & "</td></tr>")
                        sHTML.Append("<tr><td width='40%'><b>Filesize" & EZFP_SEP & "</b></td><td width='60%'>" & convertNumbertoData(CType(pictureL(0).filesize, Double)) & "</td></tr>")

                        sHTML.Append("<tr><td width='40%'><b>Dimensions" & EZFP_SEP & "</b></td><td width='60%'>" & imgw & "w x " & imgh & "h</td></tr>")
                        sHTML.Append("<tr><td width='40%'><b>Rating" & EZFP_SEP & "</b></td><td width='60%'>")

                        For x = 1 To 5
                            ' Star ids are "<pictureID>_img<n>" and the onclick passes the real
                            ' picture ID, unlike the -1 of the rating-only layout.
                            sHTML.Append("<img class='cimg info-star' id='" & pictureL(0).ID & "_img" & x & "' onclick='window.external.doSetContentRating(" & x & ", " & pictureL(0).ID & ");' src='../graphics/" & frmMain.getRatingImg(x, srating, False) & "'>")
                        Next
                        sHTML.Append("</td></tr>")
                    End If
                    ' When no row matches, the table stays empty.
                    pictureL = Nothing
                End If
        End Select

ENDTABLE:
        sHTML.Append("</table>")
        sHTML.Append("</span>")
CLEANUP:
        If Not IsNothing(_MediaInfoDetails) Then
            _MediaInfoDetails.displayHTML.Append(sHTML.ToString)
        End If
        sHTML.Clear()
        sHTML = Nothing
    End Sub
    Public Sub doUserSelectPlaylist(idx As Integer, Optional playlistname As String = "")
        frmMain.doUserSelectPlaylist(idx, playlistname)
    End Sub
    ''' <summary>
    ''' Target of the star images' onclick; rating is the star number 1 to 5, and id is passed on
    ''' unchanged, including the -1 from the rating-only layout.
    ''' </summary>
    Public Sub doSetContentRating(rating As Integer, id As Long)
        frmMain.doSetContentRating(rating, id)
    End Sub
    Public Sub doShowEZFPTooltip(ByVal tt As String)
        Dim tmpForm As System.Windows.Forms.Form = Me
        ' Shows the tooltip text tt anchored to this form.
        doGlobalShowEZFPTooltip(tmpForm, tt, True, 4, False, 0, Nothing)
    End Sub
    Public Sub doHideEZFPTooltip()
        doGlobalHideEZFPTooltip()
    End Sub

    ''' <summary>
    ''' A Nothing title is treated as empty; both the text box and the stored title are updated.
    ''' </summary>
    Private Sub doReTitleFile(_title As String)
        If IsNothing(_title) Then _title = ""
        txtTitle.Text = _title
        doSetMediaTitle(_title)
    End Sub

    ''' <summary>
    ''' Saves the title for the current content; CInt throws if currentContentID is not numeric, and
    ''' other media types save nothing.
    ''' </summary>
    Private Sub doSetMediaTitle(title As String)
        Select Case mediaType
            Case MediaTypes_e.Videos
                saveVideoTitle(CInt(currentContentID), currentContentInfo, title, False, False)
            Case MediaTypes_e.Images
                saveImageTitle(CInt(currentContentID), currentContentInfo, title, False, False)
        End Select

    End Sub

    ''' <summary>
    ''' The mouse-over hook is attached on every load of the details page, then bWebDocComplete
    ''' marks the page as ready.
    ''' </summary>
    Private Sub wbMediaDetails_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMediaDetails.DocumentCompleted
        attachWebBrowserMouseOverEvent(Me, wbMediaDetails)
        bWebDocComplete = True
    End Sub

    Private Sub chkDisplayVideoTitle_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayVideoTitle.CheckedChanged
        ' Mirrors this checkbox onto the settings form's checkbox of the same name.
        frmSettings.chkDisplayVideoTitle.Checked = chkDisplayVideoTitle.Checked
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The result reaches the UI thread only through ReportProgress, and
    ''' a cancel requested during the lookup discards it.
    ''' </summary>
    Private Sub bgwAdvancedImageInfo_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwAdvancedImageInfo.DoWork
        Dim imgpath As String = CStr(e.Argument)
        Dim strResult As String = getAdvancedImageDetails(imgpath, 0).ToString
        If bgwAdvancedImageInfo.CancellationPending Then
            Exit Sub
        Else
            bgwAdvancedImageInfo.ReportProgress(1, strResult)
        End If
    End Sub

    Private Sub bgwAdvancedImageInfo_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwAdvancedImageInfo.ProgressChanged
        ' Cancellation is checked again because it may be requested between the report and its
        ' handling on the UI thread.
        If bgwAdvancedImageInfo.CancellationPending Then Exit Sub
        Dim s As String = e.UserState
        ' Backslashes are escaped first so the escapes added for quotes are not doubled, e.g. C:\x
        ' "y" becomes C:\\x \"y\" inside the double-quoted script string.
        s = Replace(s, "\", "\\")
        s = Replace(s, "'", "\'")
        s = Replace(s, Chr(34), "\" & Chr(34))

        ' jQuery's html() replaces the contents of the #image-advanced-info element in the loaded
        ' details page.
        execJSScript(wbMediaDetails, "$(" & Chr(34) & "#image-advanced-info" & Chr(34) & ").html(" & Chr(34) & s & Chr(34) & ");")

    End Sub

    Public Sub doShowFileProperties()
        ' With no current content path, no dialog is opened.
        If currentContentInfo.Length > 0 Then
            frmMain.doOpenFilePropertiesDialog(currentContentInfo)
        End If
    End Sub


    ''' <summary>
    ''' The Static local keeps the base URL between calls, so the configuration request is made only
    ''' while it is still empty.
    ''' </summary>
    Public Function doGetTMDBImageBaseURL() As String
        Static omovieURL As String = ""

        Try
            If omovieURL.Trim.Length = 0 Then
                ' The configuration endpoint is read with TMDB_API_KEY appended to the query; its
                ' JSON images.base_url holds the image base URL.
                Dim request As HttpWebRequest = WebRequest.Create(TMDB_BASE_API_URL & "configuration?" & TMDB_API_KEY)
                request.UserAgent = EZFPUserAgent
                request.Method = "GET"

                Using streamReader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
                    Dim response As String = streamReader.ReadToEnd()
                    streamReader.Close()
                    request.GetResponse.Close()
                    Dim o As JObject = Newtonsoft.Json.Linq.JObject.Parse(response)
                    Dim imdbObjs As JObject = JsonConvert.DeserializeObject(Of JObject)(response)
                    omovieURL = imdbObjs.GetValue("images").Item("base_url").ToString
                End Using
            End If
        Catch ex As Exception
        End Try
        ' Any failure, such as a network error, bad JSON or a missing key, is swallowed and the
        ' fixed fallback is used. Because the fallback is stored in the Static, later calls do not
        ' retry the request.
        If omovieURL.Trim.Length = 0 Then
            omovieURL = "http://image.tmdb.org/t/p/"
        End If


        Return omovieURL
    End Function

    Public Sub doHelpNav(ByVal link As String)
        doLaunchHyperlink(link)
    End Sub

    ''' <summary>
    ''' htmldocTMDB_Focus tracks whether the pointer is over the TMDb page; these handlers are
    ''' attached only when EnableMouseHoverFocus is on.
    ''' </summary>
    Private Sub htmldocTMDB_MouseLeave(sender As Object, e As System.EventArgs)
        If htmldocTMDB_Focus Then htmldocTMDB_Focus = False
    End Sub
    Private Sub htmldocTMDB_MouseOver(sender As Object, e As System.EventArgs)
        If htmldocTMDB_Focus = False Then htmldocTMDB_Focus = True
    End Sub

    Private Sub wbTMDb_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbTMDb.DocumentCompleted
        Dim url As String = wbTMDb.Document.Url.AbsoluteUri.ToString
        If My.Settings.EnableMouseHoverFocus Then
            If (Not IsNothing(wbTMDb.Document)) Then
                wbTMDb.Document.AttachEventHandler("onmouseover", New EventHandler(AddressOf htmldocTMDB_MouseOver))
                wbTMDb.Document.AttachEventHandler("onmouseout", New EventHandler(AddressOf htmldocTMDB_MouseLeave))
            End If
        End If

        ' Blank pages leave the address box untouched. Pages are classified only while the TMDb
        ' panel is shown and videos are the media type.
        If url.Trim.Length = 0 Or url = "about:blank" Or url.Contains("blank.htm") Then Exit Sub
        txtWebUrl.MyText = url
        If Not lblShowTMDB.IsChecked Then Exit Sub
        Select Case mediaType
            Case MediaTypes_e.Videos
                ' Order matters: the exact base URL goes to Home, then movie and TV prefixes, then
                ' YouTube embeds, and only then any other address under the base URL falls back to
                ' Home.
                If url = TMDB_BASE_URL Then
                    doSetTMDbParams(url, TMDbPageType.Home)
                ElseIf url.StartsWith(TMDB_MOVIE_URL) Then
                    doSetTMDbParams(url, TMDbPageType.Movie)
                ElseIf url.StartsWith(TMDB_TV_URL) Then
                    doSetTMDbParams(url, TMDbPageType.TV)
                ElseIf url.StartsWith("https://www.youtube.com/embed/") Then
                    TMDB_YOUTUBE_URL = url
                    ' An embed address for video abc with "?autoplay=1" loses its query and
                    ' becomes the watch address with v=abc, stored in TMDB_YOUTUBE_URL.
                    If url.Contains("?") Then TMDB_YOUTUBE_URL = url.Substring(0, url.IndexOf("?"))
                    TMDB_YOUTUBE_URL = TMDB_YOUTUBE_URL.Replace("https://www.youtube.com/embed/", "https://www.youtube.com/watch?v=")
                Else
                    If url.StartsWith(TMDB_BASE_URL) Then
                        doSetTMDbParams(url, TMDbPageType.Home)
                    End If

                End If

        End Select

    End Sub
End Class
