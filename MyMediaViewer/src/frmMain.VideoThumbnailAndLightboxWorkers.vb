' Fills the video lightbox shown in the embedded browser and runs the background loads that go
' with it. doShowVideoThumbnail either hands off to the scene thumbsheet or gathers one movie's
' details. It then pushes title, ratings, description, tags, navigation positions and thumbnail
' into the page through jQuery snippets, and starts two BackgroundWorkers. One worker reads media
' art images from the SQL CE database into temp files and builds table cells; the other builds
' cast HTML from the movie's keywords. Each worker's completion handler writes its HTML back
' through toggleLightBoxMediaArt or toggleLightBoxCast, and a running worker is cancelled and
' waited out before a restart. The remaining methods refresh remote ratings, open info dialogs and
' build command lines for a custom external player.
#Region "Imports Region"

Imports System.ComponentModel
Imports System.Data.Objects


#End Region 'Imports Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Field Regions"

    ''' <summary>
    ''' When showing a thumbsheet (movie scenes or overview).
    ''' </summary>
    Public bShowingThumbSheet As Boolean

#End Region 'Field Regions

#Region "Windows Form Designer generated code"

#End Region 'Windows Form Designer generated code

#Region "Method Regions"

    ''' <summary>
    ''' typ 0 shows the single-movie lightbox; any other value shows the scene thumbsheet instead.
    ''' bShowingThumbSheet and bShowingThumbNailOnly are raised for the length of the call and both
    ''' are reset to False at the end, so other code sees them set only while this runs. Pass
    ''' isLightBoxDisplay True when the lightbox is already open, so the page is updated in place
    ''' rather than opened and initialised again.
    ''' </summary>
    Public Sub doShowVideoThumbnail(ByVal typ As Integer, id As Integer, idx As Integer, Optional isLightBoxDisplay As Boolean = False)
        If typ = 0 Then
            bShowingThumbSheet = False
        Else
            bShowingThumbSheet = True
        End If

        bShowingThumbNailOnly = True

        ' An item whose grid position idx has no entry in g_videoSelectedParams is first selected
        ' through doSelectMovie with mode 2.
        If g_videoSelectedParams.ContainsKey(idx) = False Then
            doSelectMovie(idx, 2)
        End If


        If bShowingThumbSheet Then
            doVideoScenes_ShowById(id, False, False)
        Else


            Dim l_movieInfoStats As New System.Text.StringBuilder
            Dim l_MediaInfoDetails As New MediaInfoDetails(mediaTypes.movie)
            ' When doGetVideoInfoDetails yields no movieDetails rows, the page is left untouched
            ' and only the flags are reset.
            doGetVideoInfoDetails(l_movieInfoStats, id, 1, l_MediaInfoDetails)

            Dim l_html As String = ""
            If Not IsNothing(l_MediaInfoDetails.movieDetails) AndAlso l_MediaInfoDetails.movieDetails.Count > 0 Then
                Dim l_fullfilename As String = IO.Path.Combine(l_MediaInfoDetails.movieDetails(0).fullpath, l_MediaInfoDetails.movieDetails(0).filename)
                Dim l_movieName As String = getMediaDataByID(id, "title", 0, "")
                Dim l_movieDescription As String = getMediaDescription(mediaTypes.movie, l_fullfilename, id, False)
                Dim l_filename As String = IO.Path.GetFileNameWithoutExtension(l_MediaInfoDetails.movieDetails(0).filename)
                Dim l_mpaa As String = getMediaDataByID(id, "mpaa", 0, "")
                Dim l_tags As String = ""
                Dim l_thumbLocal As String = g_VideoThumbnailTools.getVideoThumbnail(l_fullfilename, id, True, "")
                ' MP3 files with no thumbnail fall back to the fixed MP3 image, so the dimension
                ' check below has a picture to measure.
                If l_thumbLocal.Trim.Length = 0 AndAlso isMP3File(l_fullfilename) Then l_thumbLocal = EZFP_THUMBNAIL_MP3_LOCAL
                Dim l_width As Integer
                Dim l_height As Integer
                getPictureDimensions(l_thumbLocal, l_width, l_height, Nothing)
                ' Orientation decides which container (p or l) is shown, which image element gets
                ' the thumbnail and which tag panel gets the tags.
                Dim l_isPortrait As Boolean = isPortraitImageByRatio(l_width, l_height)

                ' Both strings are forced to non-null because their Length is read below.
                If IsNothing(l_movieName) Then l_movieName = ""
                If IsNothing(l_movieDescription) Then l_movieDescription = ""


                If l_movieDescription.Length > 0 Then
                    l_movieDescription = formatDescription(l_movieDescription, "#" & g_programColors.cLightboxHighlightForeColor, False, True)
                End If


                ' The data-id and data-position attributes tell the page's own scripts which movie
                ' and grid position the station, edit and download controls act on.
                execJSScript(WebBrowser1, "$(""#op-station"").attr(""data-id"", """ & CStr(id) & """);", False)
                execJSScript(WebBrowser1, "$(""#op-station"").attr(""data-position"", """ & CStr(idx) & """);", False)
                execJSScript(WebBrowser1, "$("".panel-container-edit"").attr(""data-id"", """ & CStr(id) & """);", False)
                execJSScript(WebBrowser1, "$("".panel-container-download"").attr(""data-id"", """ & CStr(id) & """);", False)

                execJSScript(WebBrowser1, "$("".panel-title"").html(""" & EscapeHTML(l_movieName) & """);", False)
                ' The title row is shown only when it adds something beyond the file name. The
                ' filename header switches to the small style when the title is shown and to the
                ' large style when it is hidden.
                If l_movieName.Length > 0 And Not l_movieName.Equals(l_filename) Then
                    execJSScript(WebBrowser1, "$("".panel-title"").show();", False)
                    execJSScript(WebBrowser1, "if($("".panel-filename"").hasClass(""lightbox-header-large"")){$("".panel-filename"").removeClass(""lightbox-header-large"").addClass(""lightbox-header-small"");}", False)
                Else
                    execJSScript(WebBrowser1, "$("".panel-title"").hide();", False)
                    execJSScript(WebBrowser1, "if($("".panel-filename"").hasClass(""lightbox-header-small"")){$("".panel-filename"").removeClass(""lightbox-header-small"").addClass(""lightbox-header-large"");}", False)
                End If
                execJSScript(WebBrowser1, "$("".panel-filename"").html(""" & EscapeHTML(l_filename) & """);", False)

                ' Builds five star images; getRatingImg picks each star's image from its position
                ' i and the movie rating, with a null rating passed as an empty string.
                For i As Integer = 1 To 5
                    l_html = l_html & "<img class='cimg info-star lightbox-rating l" & CStr(id) & "_lbimg" & CStr(i) & "' data-x='" & CStr(i) & "' data-id='" & CStr(id) & "' src='../graphics/" & getRatingImg(i, IIf(IsNothing(l_MediaInfoDetails.movieDetails(0).rating), "", l_MediaInfoDetails.movieDetails(0).rating), False) & "'>"
                Next
                ' The extra "mpaa" class is added only when a rating text exists, so an empty span
                ' carries just lb_mpaa.
                l_html = l_html & "<span class=""lb_mpaa" & If(l_mpaa.Length > 0, " mpaa", "") & """ id=""mpaa_lb" & CStr(id) & """>" & l_mpaa & "</span>"
                ' Collects the IMDb, Rotten Tomatoes and Metacritic scores with their URLs.
                ' getHTML's last argument comes from showVideoMPAA_Ratings for this movie.
                Dim l_ratings As New Movie_Ratings(l_MediaInfoDetails.movieDetails(0).imdb.ToString, l_MediaInfoDetails.movieDetails(0).imdb_url, l_MediaInfoDetails.movieDetails(0).rottentomatoes.ToString, l_MediaInfoDetails.movieDetails(0).rottentomatoes_url, l_MediaInfoDetails.movieDetails(0).metacritic.ToString, l_MediaInfoDetails.movieDetails(0).metacritic_url)
                l_html = l_html & l_ratings.getHTML(CStr(id), 1, Not showVideoMPAA_Ratings(l_MediaInfoDetails.movieDetails))

                execJSScript(WebBrowser1, "$("".panel-filedetails"").html(""" & EscapeHTML(l_html) & """);", False)

                execJSScript(WebBrowser1, "$("".panel-description"").html(""" & EscapeHTML(l_movieDescription) & """);", False)
                execJSScript(WebBrowser1, "$("".panel-description"").scrollTop(0);", False)
                ' Left and right arrows wrap around the grid. With g_videoGridTotalItems = 10, idx
                ' 0 gives left 9 and right 1, and idx 9 gives left 8 and right 0.
                execJSScript(WebBrowser1, "$(""#ezfp-panel-navleft"").attr(""data-position"",""" & CStr(If(idx - 1 >= 0, idx - 1, g_videoGridTotalItems - 1)) & """);", False)
                execJSScript(WebBrowser1, "$(""#ezfp-panel-navright"").attr(""data-position"",""" & CStr(If(idx + 1 <= g_videoGridTotalItems - 1, idx + 1, 0)) & """);", False)
                execJSScript(WebBrowser1, "$("".panel-img-thumbnail-div"").attr(""data-position"",""" & CStr(idx) & """);", False)

                Dim l_imageInfoKeywords As New Dictionary(Of String, String)

                ' Fills l_imageInfoKeywords with the keywords assigned to this file. The same
                ' dictionary feeds both the tag buttons and the cast lookup.
                loadAssignedKeywords(l_fullfilename, l_imageInfoKeywords, Nothing, Nothing, 2, False, True, CStr(id), False)

                If l_imageInfoKeywords.Count > 0 Then
                    Dim l_unformattedHTML As String = ""
                    Dim l_startnewline_tag As Boolean = False
                    ' doBuildMediaTags returns the tag markup through l_tags. The markup goes into
                    ' the orientation-specific tag panel, then the cast is loaded asynchronously
                    ' from the same keywords.
                    doBuildMediaTags(id, l_imageInfoKeywords, l_tags, l_unformattedHTML, l_startnewline_tag, 0, False, 4, True, "lightbox_tagbutton")
                    execJSScript(WebBrowser1, "$(""#panel-tags-" & If(l_isPortrait, "p", "l") & """).html(""" & EscapeHTML(l_tags) & """);", False)
                    getLightboxCast(id, l_fullfilename, l_imageInfoKeywords)

                Else
                    ' With no keywords, the tags are cleared, any running cast worker is flagged
                    ' to stop, and the cast row is hidden at once so a previous movie's cast does
                    ' not linger.
                    execJSScript(WebBrowser1, "$("".panel-tags"").html("""");", False)
                    If bgwLightboxCast.IsBusy Then g_CancelLightboxCastProcess = True
                    toggleLightBoxCast("")
                End If


                ' Media art is loaded for every movie, whether or not it has keywords.
                getLightboxMediaArt(id)

                ' The thumbnail reference is turned into a local file path, and anything from the
                ' first '?' on is dropped before getRandomURI builds the image src.
                If l_thumbLocal.Trim.Length > 0 Then
                    Dim u As New Uri(l_thumbLocal)
                    l_thumbLocal = u.LocalPath
                End If
                If l_thumbLocal.Contains("?") Then l_thumbLocal = l_thumbLocal.Substring(0, l_thumbLocal.IndexOf("?"))

                If l_isPortrait Then
                    If l_isPortrait = True Then
                        execJSScript(WebBrowser1, "$(""#panel-container-p"").show(); $(""#panel-container-l"").hide(); $(""#panel-container-c"").hide(); $(""#panel-img-thumbnail-img-p"").attr(""src"",""" & getRandomURI(l_thumbLocal) & """);", False)
                    End If
                Else
                    execJSScript(WebBrowser1, "$(""#panel-container-l"").show(); $(""#panel-container-p"").hide(); $(""#panel-container-c"").hide(); $(""#panel-img-thumbnail-img-l"").attr(""src"",""" & getRandomURI(l_thumbLocal) & """);", False)
                End If


                ' A first display clicks the hidden opener and runs doLightBoxInit.
                ' resizeMyOpenPanel runs in both cases so the layout fits the new content.
                If Not isLightBoxDisplay Then
                    execJSScript(WebBrowser1, "$(""#open-panel-img-thumbnail"").click();", False)
                    execJSScript(WebBrowser1, "doLightBoxInit();", False)
                End If

                execJSScript(WebBrowser1, "resizeMyOpenPanel();", False)

            End If

        End If


        bShowingThumbNailOnly = False
        bShowingThumbSheet = False
    End Sub

    ''' <summary>
    ''' Fetches current ratings from the remote provider. When the first doImportMovieRatingInfo
    ''' call returns False, it is retried with its last argument True. Results are written only
    ''' while the video lightbox is showing or when src is 2. src 1 writes to WebBrowser1; any other
    ''' src writes to the media info dialog's browser. Any exception is swallowed after the status
    ''' line is cleared.
    ''' </summary>
    Public Sub doGetMovieRatings(_id As Integer, src As Integer, Optional _color As String = "#ffffff", Optional bypassStatus As Boolean = False)
        'gets the latest ratings from remote provider
        Try
            ' bypassStatus suppresses both the wait message here and its clearing on the success
            ' and failure paths.
            If Not bypassStatus Then displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            Dim _Movie_Ratings As New Movie_Ratings("", "", "", "", "", "")

            If doImportMovieRatingInfo(CStr(_id), _Movie_Ratings, False) = False Then
                doImportMovieRatingInfo(CStr(_id), _Movie_Ratings, True)
            End If

            If isShowingVideoLightBox() Or src = 2 Then
                Dim l_html As String = ""
                Dim l_bFound As Boolean = False

                If IsSomething(_Movie_Ratings.Imdb) Then
                    l_bFound = True
                    ' IMDb is shown out of ten and the other two as percentages; an IMDb value of
                    ' "7.5" is shown as "7.5 / 10" in element vrt1.
                    l_html = getNavLink(_Movie_Ratings.Imdb_url, _Movie_Ratings.Imdb & " / 10", _color)
                    updateInnerHTML(If(src = 1, WebBrowser1, frmMediaInfo.wbMediaInfoMainDetails), "vrt1", l_html)
                End If

                If IsSomething(_Movie_Ratings.Rottentomatoes) Then
                    l_bFound = True
                    l_html = getNavLink(_Movie_Ratings.Rottentomatoes_url, _Movie_Ratings.Rottentomatoes & "%", _color)
                    updateInnerHTML(If(src = 1, WebBrowser1, frmMediaInfo.wbMediaInfoMainDetails), "vrt2", l_html)
                End If

                If IsSomething(_Movie_Ratings.Metacritic) Then
                    l_bFound = True
                    l_html = getNavLink(_Movie_Ratings.Metacritic_url, _Movie_Ratings.Metacritic & "%", _color)
                    updateInnerHTML(If(src = 1, WebBrowser1, frmMediaInfo.wbMediaInfoMainDetails), "vrt3", l_html)
                End If

                ' The rating container is revealed only in the main lightbox, and only when at
                ' least one of the three scores was present.
                If l_bFound AndAlso src = 1 Then  'things were found
                    execJSScript(WebBrowser1, "$('#lb_rating_container').show();", False)
                End If
            End If

            If Not bypassStatus Then displayStatus("", False, -1, False)
        Catch ex As Exception
            If Not bypassStatus Then displayStatus("", False, -1, False)
        End Try
    End Sub

    Public Sub doNavMediaItemWrapper(ByVal _text As String, _type As Integer, _id As Integer)

        doNavMediaItem(_text, _type, _id)

    End Sub


    ''' <summary>
    ''' Wraps the media art cells in a one-row table and shows its row, or clears and hides the row
    ''' when given an empty string.
    ''' </summary>
    Private Sub toggleLightBoxMediaArt(ByVal mediaart As String)
        If mediaart.Length > 0 Then
            mediaart = "<table id=""mediaart-table""><tr>" & mediaart & "</tr></table>"
            execJSScript(WebBrowser1, "$("".panel-mediaart"").html(""" & EscapeHTML(mediaart) & """);", False)
            execJSScript(WebBrowser1, "$("".panel-mediaart"").scrollLeft(0);", False)
            execJSScript(WebBrowser1, "$("".panel-mediaart-row"").show();", False)
        Else
            execJSScript(WebBrowser1, "$("".panel-mediaart"").html("""");", False)
            execJSScript(WebBrowser1, "$("".panel-mediaart-row"").hide();", False)
        End If

        ' The portrait image's max height is the working area height divided by 1.8, less 150 px
        ' when art is shown. On a 1080 px working area that gives 600px without art and 450px with
        ' art.
        execJSScript(WebBrowser1, "$(""#panel-img-thumbnail-img-p"").css(""max-height"",""" & CStr(CInt(Screen.FromControl(Me).WorkingArea.Height / 1.8) - CInt(If(mediaart.Length > 0, 150, 0))) & "px"");", False)
    End Sub

    ''' <summary>
    ''' An empty string clears and hides the cast row; getLightboxCast uses this to wipe the old
    ''' cast before a new load starts.
    ''' </summary>
    Private Sub toggleLightBoxCast(ByVal cast As String)
        If cast.Length > 0 Then

            execJSScript(WebBrowser1, "$("".panel-cast"").html(""" & EscapeHTML(cast) & """);", False)
            execJSScript(WebBrowser1, "$("".panel-cast"").scrollLeft(0);", False)
            execJSScript(WebBrowser1, "$("".panel-cast-row"").show();", False)
        Else
            execJSScript(WebBrowser1, "$("".panel-cast"").html("""");", False)
            execJSScript(WebBrowser1, "$("".panel-cast-row"").hide();", False)
        End If
    End Sub

    ''' <summary>
    ''' A busy BackgroundWorker cannot be started again, so a running load is cancelled and the UI
    ''' thread pumps messages until it finishes. Its completion handler sees the cancellation and
    ''' drops the stale art before the new id is started.
    ''' </summary>
    Private Sub getLightboxMediaArt(id As Integer)
        If bgwLightboxMediaArt.IsBusy Then
            bgwLightboxMediaArt.CancelAsync()
            Do While bgwLightboxMediaArt.IsBusy
                DoEvents(False)
            Loop
        End If

        If Not bgwLightboxMediaArt.IsBusy Then
            bgwLightboxMediaArt.RunWorkerAsync(id)
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. It reads the 'M' flagged mediaart rows for the id and current media
    ''' type, ordered by position. Each non-null img blob is written to a temp file named by its row
    ''' ID with an .img extension, and a table cell pointing at that file is appended. A row whose
    ''' write fails is skipped. Ids below 0 give an empty result.
    ''' </summary>
    Private Sub bgwLightboxMediaArt_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLightboxMediaArt.DoWork
        Dim html As New System.Text.StringBuilder

        Try

            Dim ID As Integer = CInt(e.Argument)

            If ID > -1 Then

                Using SqlCeConnection1 As New SqlServerCe.SqlCeConnection

                    ' The SQL CE connection reuses the store connection string behind the Entity
                    ' Framework context, so it opens the same database file outside the context.
                    SqlCeConnection1.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString

                    Dim m_sqlStr As String

                    m_sqlStr = "Select * FROM mediaart " & _
                               "WHERE remoteid = @id And mediatype = @mediatype And flag = 'M' order by position asc"

                    Using SqlCeCommand1 As New SqlServerCe.SqlCeCommand(m_sqlStr, SqlCeConnection1)

                        With SqlCeCommand1
                            Dim Param As SqlServerCe.SqlCeParameter

                            Param = .Parameters.Add("@id", SqlDbType.Int, 4)
                            Param.Value = ID

                            Param = .Parameters.Add("@mediatype", SqlDbType.TinyInt, 1)
                            Param.Value = getMediaTypeForMediaArt()

                        End With

                        SqlCeConnection1.Open()
                        Using SqlCeDataReader1 As SqlServerCe.SqlCeDataReader = SqlCeCommand1.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)

                            While SqlCeDataReader1.Read
                                If Not IsDBNull(SqlCeDataReader1("img")) Then
                                    Try
                                        Dim Img As String = LocalAppDataTempFolder & "\" & SqlCeDataReader1("ID") & ".img"
                                        IO.File.WriteAllBytes(Img, SqlCeDataReader1("img"))
                                        html.Append("<td>")
                                        html.Append("<div id=""mediaart-container-" & SqlCeDataReader1("ID") & """ class=""mcontainer"" data-id=""" & SqlCeDataReader1("ID") & """>")
                                        html.Append("<img title=""view image"" id=""mediaart-img-" & SqlCeDataReader1("ID") & """ class=""mediaart"" src=""" & Img & """ data-id=""" & SqlCeDataReader1("ID") & """>")
                                        html.Append("</div>")
                                        html.Append("</td>")
                                    Catch ex As Exception
                                        'ignore
                                    End Try
                                End If

                                ' Cancellation is checked after each row, so a cancelled load
                                ' stops early instead of writing every remaining image.
                                If bgwLightboxMediaArt.CancellationPending Then Exit While

                            End While

                        End Using

                    End Using

                    SqlCeConnection1.Close()

                End Using

            End If

        Catch ex As Exception
            'ignore
        End Try

        ' The StringBuilder itself is the result; the completion handler turns it into a string. A
        ' cancelled run reports Cancel instead, so no partial HTML is shown.
        If Not bgwLightboxMediaArt.CancellationPending Then
            e.Result = html
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub bgwLightboxMediaArt_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLightboxMediaArt.RunWorkerCompleted
        If Not bgwLightboxMediaArt.CancellationPending And Not e.Cancelled Then
            toggleLightBoxMediaArt(e.Result.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Cancellation goes through the shared flag g_CancelLightboxCastProcess rather than
    ''' CancelAsync. A running worker is flagged and waited out with message pumping. The flag is
    ''' then cleared, the old cast is wiped, and a new run starts with the id, file name and
    ''' keywords packed in CastBackgroundParams.
    ''' </summary>
    Private Sub getLightboxCast(id As Integer, videoName As String, ByRef l_movieInfoKeywords As Dictionary(Of String, String))
        If bgwLightboxCast.IsBusy Then
            g_CancelLightboxCastProcess = True

            Do While bgwLightboxCast.IsBusy
                DoEvents(False)
            Loop
        End If

        If Not bgwLightboxCast.IsBusy Then
            g_CancelLightboxCastProcess = False
            toggleLightBoxCast("") 'clear existing cast info
            Dim args As New CastBackgroundParams(2, "", l_movieInfoKeywords, "", id, videoName)
            bgwLightboxCast.RunWorkerAsync(args)
        End If

    End Sub

    ''' <summary>
    ''' Sets the shared g_mediaArtContentID to this movie before building cast HTML from the
    ''' keywords. The stop flag is checked before and after the lookup; when it is set, e.Result
    ''' stays Nothing. A zero found count or a Nothing result is turned into an empty cast.
    ''' </summary>
    Private Sub bgwLightboxCast_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLightboxCast.DoWork
        If Not g_CancelLightboxCastProcess Then

            Try

                Dim args As CastBackgroundParams = CType(e.Argument, CastBackgroundParams)
                Dim _totFound As Integer = 0


                g_mediaArtContentID = args.Id

                If Not g_CancelLightboxCastProcess Then
                    args.Cast = doGetMediaArtAsCast(args.Keywords, "T", _totFound, False, True, True)
                    If Not g_CancelLightboxCastProcess Then

                        If _totFound = 0 Or IsNothing(args.Cast) Then args.Cast = ""
                        e.Result = args
                    End If
                End If

            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Shows the cast only when no stop was requested. A missing result makes reading args.Cast
    ''' fail inside the Try, so nothing is shown. The flag is always cleared afterwards so the next
    ''' run is not blocked.
    ''' </summary>
    Private Sub bgwLightboxCast_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLightboxCast.RunWorkerCompleted
        If Not g_CancelLightboxCastProcess Then

            Try
                Dim args As CastBackgroundParams = CType(e.Result, CastBackgroundParams)
                toggleLightBoxCast(args.Cast)
            Catch ex As Exception
            End Try
        End If

        g_CancelLightboxCastProcess = False
    End Sub

    ''' <summary>
    ''' Does nothing without a current player movie name. A maximized embedded player leaves full
    ''' screen before the movie info dialog opens. For video clips or playlists, the dialog's
    ''' buttons are then reduced to the first one only.
    ''' </summary>
    Public Sub doEZFPPlayerShowMovieInfo()
        If EZFPGlobalMovieName <> "" Then
            If frmEmbeddedWMP.isEZFPPlayerMaximized() Then frmEmbeddedWMP.toggleFullScreen(False)
            showMovieInfoDialog(EZFPGlobalMovieName, True, False, False, False, -1, -1, -1, -1, "", -1, False)

            If bShowingVideoClips Or bShowingPlaylist Then frmMediaInfo.toggleButtons(True, False, False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Maps the image id to its grid index, then opens the picture info dialog on the requested
    ''' tab.
    ''' </summary>
    Public Sub doShowImageInfoById(ByVal id As Integer, Optional selectTab As Integer = -1)
        doShowImageInfoByIdx(doGetImageIndexById(id), selectTab)
    End Sub

    Public Sub doShowImageInfoByIdx(ByVal idx As Integer, Optional selectTab As Integer = -1)
        showPictureInfoDialog(idx, -1, selectTab)
    End Sub

    ''' <summary>
    ''' Looks up the movie name for the id; autoEditMode opens the dialog in edit mode.
    ''' </summary>
    Public Sub doShowMovieInfo(ByVal id As Integer, Optional selectTab As Integer = -1, Optional autoEditMode As Boolean = False)
        showMovieInfoDialog(getMovieNameById(id), False, False, False, False, -1, -1, -1, -1, "", selectTab, autoEditMode)
    End Sub

    ''' <summary>
    ''' Starts the player path typed in the settings form. The file is quoted and commandline is
    ''' appended directly, so any parameters need their own leading space. Standard input and output
    ''' are redirected and the process is kept in myVidProc.
    ''' </summary>
    Private Sub doStartExternalMediaPlayer(ByVal sFile As String, commandline As String)
        myVidProc = Process.Start(New ProcessStartInfo() With {.FileName = frmSettings.txtCustomVideoPlayer.Text, .Arguments = """" & sFile & """" & commandline, .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
    End Sub

    ''' <summary>
    ''' Builds the clip arguments for the selected custom player. For "asx" and "m3u" it writes a
    ''' temporary playlist, replaces filename (ByRef) with that playlist path and returns an empty
    ''' string. The asx entry holds a start and a duration of endtime minus starttime; the m3u uses
    ''' start-time and stop-time in seconds. Any other setting has its placeholders filled. With
    ''' start 90 and end 150, [start] and [end] become 90 and 150, [startm] and [endm] become 90000
    ''' and 150000, and [startd] and [endd] take the convertSecondsToDuration text.
    ''' </summary>
    Private Function getCustomMediaPlayerCommandLineParams(ByRef filename As String, ByVal starttime As Integer, ByVal endtime As Integer, Optional matchexename As String = "")

        Dim _clipcommandline As String = doGetSelectedCustomPlayerParam("clipcommandline", matchexename)
        Select Case LCase(_clipcommandline)
            Case "asx"
                QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "<Asx Version = ""3.0""><Entry><StartTime value = """ & convertSecondsToDuration(starttime, True, False) & ".000"" /><Duration value = """ & convertSecondsToDuration(endtime - starttime, True, False) & ".000"" /><Ref href = """ & filename & """ /></Entry></Asx>", False, False)
                _clipcommandline = ""
                filename = LocalAppDataTempFolder & "\eazyflixpix_playlist.asx"
            Case "m3u"
                QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u", "#EXTM3U" & vbCrLf & "#EXTVLCOPT:start-time=" & starttime & vbCrLf & "#EXTVLCOPT:stop-time=" & endtime & vbCrLf & filename, False, False)
                _clipcommandline = ""
                filename = LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u"
            Case Else
                _clipcommandline = _clipcommandline.Replace("[start]", starttime).Replace("[end]", endtime)
                _clipcommandline = _clipcommandline.Replace("[startm]", starttime * 1000).Replace("[endm]", endtime * 1000)
                _clipcommandline = _clipcommandline.Replace("[startd]", convertSecondsToDuration(starttime, True, False)).Replace("[endd]", convertSecondsToDuration(endtime, True, False))
        End Select

        Return _clipcommandline
    End Function

#End Region 'Method Regions


End Class 'frmMain
