' Generates animated hover previews for video thumbnails and shows them in the page hosted by
' WebBrowser1, and routes several navigation and add-content commands of the main form.
' doGenerateVideoHoverPreview launches an external encoder to build an optional palette and then a
' GIF whose file name ends in its WIDTHxHEIGHT. While the encoder runs, it polls bgwThumbPreview's
' cancellation flag. The worker's ProgressChanged handler injects jQuery to swap that image in,
' and RunWorkerCompleted restores the page and then either starts the next pending preview or
' resets the shared g_videoThumbPreviewData. The remaining members map menu and interface calls
' onto search, library and settings routines, usually clearing navigation caches and search
' filters before a new search.
Imports MediaInfoNET.Utility.Extensions
Imports System.ComponentModel
Imports System.IO.Compression
Imports System.Threading
Imports System.Data.SqlServerCe
Imports ExpTreeLib
Imports Newtonsoft

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Returns True when a usable preview exists afterwards: it already existed, it was encoded, or
    ''' only a palette was requested. It returns False on cancel or exception.
    ''' l_videoThumbPreviewData.ezfphoverpreviewvideoduration may be shortened in place, and
    ''' _movieThumbPreviewObject.thumbnailname gets its size token filled in, so callers see both
    ''' changes.
    ''' </summary>
    Private Function doGenerateVideoHoverPreview(ByRef l_videoThumbPreviewData As videoThumbPreviewData, ByRef _movieThumbPreviewObject As movieThumbPreviewObject, Optional paletteOnly As Boolean = False, Optional paletteFile As String = "") As Boolean

        Dim isgifCreated As Boolean = False

        Try

            Dim genThumb As Boolean = True
            Dim vidSec As Integer = 2
            Dim vidProps As String = "fps=10,"

            ' The clip start offset grows with video length: 600s or more starts at 180, 300s or
            ' more at 120, anything shorter at 60.
            Select Case l_videoThumbPreviewData.duration
                Case Is >= 600
                    vidSec = 180
                Case Is >= 300
                    vidSec = 120
                Case Else
                    vidSec = 60
            End Select

            ' These two steps pull the start back for short videos. For a 50s video, 60 becomes
            ' 10. For an 8s video, 60 becomes 10 and then 1.
            If vidSec >= l_videoThumbPreviewData.duration Then vidSec = 10
            If vidSec >= l_videoThumbPreviewData.duration Then vidSec = 1

            ' If the preview clip would run past the end, it is cut to fit and the start moves to
            ' 1. For example, with duration 8, start 1 and a wanted length of 10, the length
            ' becomes 7.
            If (l_videoThumbPreviewData.duration - vidSec) < l_videoThumbPreviewData.ezfphoverpreviewvideoduration Then
                l_videoThumbPreviewData.ezfphoverpreviewvideoduration = l_videoThumbPreviewData.duration - vidSec
                vidSec = 1
            End If

            ' A zero or negative length, as from a 1s video (1 - 1 = 0), falls back to 3.
            If l_videoThumbPreviewData.ezfphoverpreviewvideoduration <= 0 Then l_videoThumbPreviewData.ezfphoverpreviewvideoduration = 3

            showDebugMsg("l_videoThumbPreviewData.duration = " & l_videoThumbPreviewData.duration)

            showDebugMsg("starttime = " & vidSec)
            showDebugMsg("l_videoThumbPreviewData.ezfphoverpreviewvideoduration = " & l_videoThumbPreviewData.ezfphoverpreviewvideoduration)

            ' An existing file is reused as is, and nothing is launched.
            If IO.File.Exists(_movieThumbPreviewObject.thumbnailname) Then
                genThumb = False
                isgifCreated = True
            End If

            If genThumb Then

                Dim g_ezfpThumbPreviewWidth As Integer = g_ezfpVideoSceneWidth
                ' The width comes from getPortraitThumbWidth, and the height is always
                ' g_ezfpVideoSceneheight. Both are written into the file name and into the scale
                ' filter below.
                g_ezfpThumbPreviewWidth = getPortraitThumbWidth(l_videoThumbPreviewData.videowidth, l_videoThumbPreviewData.videoheight, g_ezfpVideoSceneheight, g_ezfpVideoSceneWidth)

                Dim paletteTxt As String = ""
                ' A caller-supplied palette path wins. Otherwise there is one palette per video id
                ' in the temp folder, so the GIF pass can reuse a palette built earlier.
                If paletteFile.Trim.Length > 0 Then
                    paletteTxt = paletteFile
                Else
                    paletteTxt = LocalAppDataTempFolder & "\palette_" & l_videoThumbPreviewData.id & ".png"
                End If
                ' A single Process object is reused for the palette pass and the GIF pass, and it
                ' is disposed on every exit from this block, including Exit Try.
                Using oProcess As New Process()

                ' The "_WxH" placeholder becomes the real size, e.g. "_160x90".
                ' getDimensionsFromThumb and ProgressChanged later parse this suffix back out of
                ' the name.
                _movieThumbPreviewObject.thumbnailname = _movieThumbPreviewObject.thumbnailname.Replace("_WxH", "_" & g_ezfpThumbPreviewWidth & "x" & g_ezfpVideoSceneheight)

                'create palette
                If l_videoThumbPreviewData.ezfphoverpreviewgifhq AndAlso Not IO.File.Exists(paletteTxt) Then
                    ' The palette is only built in high-quality mode, and only once. The
                    ' palettegen filter samples the same start, length, frame rate and scale as
                    ' the GIF pass so the colours match.
                    With oProcess.StartInfo
                        .FileName = EZFPThumbnailPreviewPath
                        .WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
                        .Arguments = ("-loglevel quiet -y -ss " & vidSec & " -t " & l_videoThumbPreviewData.ezfphoverpreviewvideoduration & " -i " & Chr(34) & l_videoThumbPreviewData.videoname & Chr(34) & " -vf " & vidProps & "scale=" & g_ezfpThumbPreviewWidth & ":" & g_ezfpVideoSceneheight & ":flags=lanczos,palettegen " & Chr(34) & paletteTxt & Chr(34)).Replace("\", IO.Path.DirectorySeparatorChar)
                        showDebugMsg(.Arguments)
                        .CreateNoWindow = True
                    End With
                    oProcess.Start()

                    ' Blocks the worker until the encoder exits. A cancel request stops the
                    ' encoder, removes its partial palette and ends the wait.
                    While Not oProcess.HasExited
                        If bgwThumbPreview.CancellationPending = True Then
                            oProcess.Kill()
                            oProcess.WaitForExit()
                            KillFiles(paletteTxt)
                            Exit While
                        End If
                    End While

                End If

                ' Palette-only callers stop here and get True whether or not a palette was
                ' actually produced.
                If paletteOnly Then
                    isgifCreated = True
                    Return isgifCreated
                End If

                ' A cancel during the palette pass ends the work before any GIF is encoded, so the
                ' function returns False.
                If bgwThumbPreview.CancellationPending Then Exit Try

                If Not IO.File.Exists(_movieThumbPreviewObject.thumbnailname) Then

                    ' High-quality mode feeds the palette in as a second input and maps frames
                    ' through paletteuse. Otherwise a plain scale is used with the transdiff GIF
                    ' flag switched off.
                    With oProcess.StartInfo
                        .FileName = EZFPThumbnailPreviewPath
                        .WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
                        'create gif file
                        If l_videoThumbPreviewData.ezfphoverpreviewgifhq Then
                            .Arguments = ("-loglevel quiet -y -ss " & vidSec & " -t " & l_videoThumbPreviewData.ezfphoverpreviewvideoduration & " -i " & Chr(34) & l_videoThumbPreviewData.videoname & Chr(34) & " -i " & Chr(34) & paletteTxt & Chr(34) & " -filter_complex " & Chr(34) & vidProps & "scale=" & g_ezfpThumbPreviewWidth & ":" & g_ezfpVideoSceneheight & ":flags=lanczos[x];[x][1:v]paletteuse" & Chr(34) & " " & Chr(34) & _movieThumbPreviewObject.thumbnailname & Chr(34)).Replace("\", IO.Path.DirectorySeparatorChar)
                        Else
                            .Arguments = ("-loglevel quiet -y -ss " & vidSec & " -t " & l_videoThumbPreviewData.ezfphoverpreviewvideoduration & " -i " & Chr(34) & l_videoThumbPreviewData.videoname & Chr(34) & " -vf scale=" & g_ezfpThumbPreviewWidth & ":" & g_ezfpVideoSceneheight & " -gifflags -transdiff " & Chr(34) & _movieThumbPreviewObject.thumbnailname & Chr(34)).Replace("\", IO.Path.DirectorySeparatorChar)
                        End If
                        showDebugMsg(.Arguments)
                        .CreateNoWindow = True
                    End With

                    oProcess.Start()

                    ' Unlike the palette wait, a cancel here deletes the partial GIF and leaves
                    ' through Exit Try, so the function returns False.
                    While Not oProcess.HasExited
                        If bgwThumbPreview.CancellationPending = True Then
                            oProcess.Kill()
                            oProcess.WaitForExit()
                            KillFiles(_movieThumbPreviewObject.thumbnailname)
                            Exit Try
                        End If
                    End While

                    isgifCreated = True
                Else
                    isgifCreated = True
                End If

                End Using

            End If


        Catch ex As Exception
            ' Errors are only logged. The result stays at whatever was reached before the failure.
            showDebugMsg("doGenerateVideoHoverPreview: " & ex.ToString())
        End Try

        Return isgifCreated

    End Function


    ''' <summary>
    ''' Reports whether the videopreview table holds a row for this video id and second offset. If
    ''' the thumbnail file is missing on disk, the stored image is written there in imgformat as a
    ''' side effect.
    ''' </summary>
    Private Function doesVideoPreviewExist( _
                                            ByVal videoid As Integer, _
                                            ByVal secs As Integer, _
                                            ByVal thumbnailname As String, _
                                            ByVal imgformat As Imaging.ImageFormat _
                                           ) As Boolean

        Dim previewExists As Boolean = False

        Using con As New SqlCeConnection()

            ' The connection string is taken from the store connection under the entity connection
            ' db, so this raw SqlCe query hits the same database file.
            con.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString

            Dim q As String = "SELECT * FROM videopreview WHERE videoid = @videoid AND secs = @secs"

            Using command As New SqlCeCommand(q, con)

                command.Parameters.Add("@videoid", SqlDbType.Int).Value = videoid
                command.Parameters.Add("@secs", SqlDbType.Int).Value = secs

                con.Open()


                Using reader As SqlCeDataReader = command.ExecuteResultSet(ResultSetOptions.Scrollable)
                    ' Any matching row makes the result True. After the first row writes the file,
                    ' File.Exists skips the rest, so duplicate rows do not rewrite it.
                    While reader.Read
                        previewExists = True
                        If Not IO.File.Exists(thumbnailname) Then

                            ' A null or undecodable blob is skipped silently. The row still counts
                            ' as existing even though no file was written.
                            Try
                                If Not IsDBNull(reader("img")) Then
                                    Dim intImage As Byte() = DirectCast(reader("img"), Byte())

                                    Using ms = New IO.MemoryStream(intImage)

                                        Using myImage = Image.FromStream(ms)
                                            If Not IsNothing(myImage) Then myImage.Save(getNativePath(thumbnailname), imgformat)
                                        End Using

                                    End Using
                                End If

                            Catch ex As Exception

                            End Try

                        End If

                    End While
                End Using

            End Using

            con.Close()

        End Using

        Return previewExists

    End Function

    ''' <summary>
    ''' Hover previews are only allowed on the movie list page (iVideoPage 2), and not while clips
    ''' or a playlist are shown. All four conditions are evaluated, because And does not
    ''' short-circuit.
    ''' </summary>
    Private Function isVideoPageValidForHoverPreview() As Boolean

        If mediaType = mediaTypeEnum.movie And iVideoPage = 2 And Not bShowingVideoClips And Not bShowingPlaylist Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Hover speed settings 1 to 3 map to rising pauses, and the pause is shorter when a preview
    ''' thumbnail is being generated. Any other speed value means no pause at all.
    ''' </summary>
    Private Sub doVideoPreviewPause(ByVal generatePreviewThumbnail As Boolean)

        Select Case g_videoThumbPreviewData.ezfphoverspeed
            Case 1
                If generatePreviewThumbnail Then
                    Sleep(100)
                Else
                    Sleep(300)
                End If
            Case 2
                If generatePreviewThumbnail Then
                    Sleep(300)
                Else
                    Sleep(500)
                End If
            Case 3
                If generatePreviewThumbnail Then
                    Sleep(500)
                Else
                    Sleep(700)
                End If
        End Select

    End Sub

    Private Sub doRemoveHoverPreviewDiv()

        ' Removes every hover container left in the page, not just the one for the current item.
        execJSScript(WebBrowser1, "$('.ezfp-hoverpreview-container').each(function(){$(this).remove();});")

    End Sub

    Private Function getVideoHoverDivID() As String

        ' For example, id 42 gives "ezfpvideo-42-container", or "ezfpvideo-42-containerg" when
        ' videoPageView is 3.
        Return "ezfpvideo-" & g_videoThumbPreviewData.id & "-container" & If(videoPageView = 3, "g", "")

    End Function

    ''' <summary>
    ''' Stamps the hover position as text into the centre of a thumbnail and rewrites the file as a
    ''' quality-100 JPEG. Neither ByRef argument is changed.
    ''' </summary>
    Private Sub doAddPositionToHoverThumbnail(ByRef thumbnail As String, ByRef hoverseconds As Integer)

        Using bmp As New Bitmap(thumbnail)

            Using g As Graphics = Graphics.FromImage(bmp)

                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                Dim txt As String = convertSecondsToDuration(hoverseconds, True)

                Using sf As New StringFormat
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Center
                    Using font = New Font("Tahoma", 12, FontStyle.Bold)
                        ' The text is drawn twice: first in black offset by 2 pixels as a shadow,
                        ' then in white on top.
                        g.DrawString(txt, font, Brushes.Black, New Rectangle(2, 2, bmp.Width, bmp.Height), sf)
                        g.DrawString(txt, font, Brushes.White, New Rectangle(0, 0, bmp.Width, bmp.Height), sf)
                    End Using
                End Using

                Dim jgpEncoder As Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)

                Using myEncoderParameters As New Imaging.EncoderParameters(1)

                    myEncoderParameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, CLng(100))

                    KillFiles(LocalAppDataTempFolder & "\vidthumbanimatetmp.jpg")
                    ' The image is saved to a temp file first. A Bitmap built from a file keeps
                    ' that file locked until it is disposed, so the original cannot be overwritten
                    ' here.
                    bmp.Save(LocalAppDataTempFolder & "\vidthumbanimatetmp.jpg", jgpEncoder, myEncoderParameters)

                End Using

            End Using

        End Using

        ' This runs after the Using blocks have released the source file. The original is deleted
        ' and replaced by the stamped copy.
        If IO.File.Exists(LocalAppDataTempFolder & "\vidthumbanimatetmp.jpg") Then
            KillFiles(thumbnail)
            IO.File.Move(LocalAppDataTempFolder & "\vidthumbanimatetmp.jpg", thumbnail)
        End If


    End Sub

    ''' <summary>
    ''' Each progress report carries a movieThumbPreviewObject in UserState. The handler turns it
    ''' into one jQuery script run in WebBrowser1. Reports arriving after a cancel, or after leaving
    ''' the movie page, are dropped.
    ''' </summary>
    Private Sub bgwThumbPreview_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwThumbPreview.ProgressChanged

        If bgwThumbPreview.CancellationPending Or isVideoPageValidForHoverPreview() = False Then Exit Sub

        Try

            Dim thumbnailInfo As movieThumbPreviewObject = e.UserState

            If IO.File.Exists(thumbnailInfo.thumbnailname) Then

                ' The image src is refreshed on every report. It relies on the page variable
                ' ezfp_hoverpreviewid to find the element.
                Dim thumb = getRandomURI(thumbnailInfo.thumbnailname)

                Dim l_readyCommand As String = ""

                l_readyCommand = l_readyCommand & "$(""#ezfphover_"" + ezfp_hoverpreviewid).attr(""src"",""" & thumb & """); "

                ' Progress 0 marks the first frame. In page views 1 and 2 the media container, and
                ' a container flagged with data-x '1', are widened to the preview width, and the
                ' isotope layout is recomputed. Then the hover image is shown and the static image
                ' hidden. View 3 uses ids prefixed with "g".
                If e.ProgressPercentage = 0 Then

                    Select Case g_videoThumbPreviewData.ezfp_hoverpreview_page_view
                        Case 1, 2
                            l_readyCommand = l_readyCommand & "$(""#ezfp-media-img-container-"" + ezfp_hoverpreviewid).width(" & g_videoThumbPreviewData.width & "); "
                            l_readyCommand = l_readyCommand & "if($(""#ezfpvideo-"" + ezfp_hoverpreviewid + ""-container"").attr('data-x') == '1'){$(""#ezfpvideo-"" + ezfp_hoverpreviewid + ""-container"").width(" & g_videoThumbPreviewData.width & "); $('#container').isotope('reLayout');} "
                        Case Else

                    End Select


                    l_readyCommand = l_readyCommand & "$(""#ezfphover_"" + ezfp_hoverpreviewid).show(); "

                    l_readyCommand = l_readyCommand & "$(""#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = 3, "g", "") & """ + ezfp_hoverpreviewid + ""_img"").hide(); "

                End If


                ' In preview mode, background generation is restarted and the hover image is sized
                ' from the WIDTHxHEIGHT suffix of the file name.
                If videoThumbnailPreview = videothumbnailpreview_options.preview Then

                    doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()

                    Select Case g_videoThumbPreviewData.ezfp_hoverpreview_page_view
                        Case 1, 2
                            Dim fname As String = IO.Path.GetFileNameWithoutExtension(thumbnailInfo.thumbnailname)
                            Dim orgDimen As New System.Drawing.Rectangle
                            Dim dimen As New System.Drawing.Rectangle
                            orgDimen.X = 0
                            orgDimen.Y = 0
                            orgDimen.Width = g_videoThumbPreviewData.width
                            orgDimen.Height = g_videoThumbPreviewData.height

                            dimen.X = 0
                            dimen.Y = 0
                            dimen.Width = g_videoThumbPreviewData.width
                            dimen.Height = g_videoThumbPreviewData.height

                            ' The underscore must come after the first character. If parsing the
                            ' suffix fails, the catch leaves the values already set.
                            If fname.IndexOf("_") > 0 Then
                                Try
                                    fname = LCase(fname.Substring(fname.LastIndexOf("_") + 1))
                                    dimen.X = 0
                                    dimen.Y = 0
                                    dimen.Width = fname.Split("x")(0)
                                    dimen.Height = fname.Split("x")(1)
                                Catch ex As Exception

                                End Try

                                ' The preview is scaled to the box height and its width is capped
                                ' at the box width. For example, a "_160x90" file in a 120-high
                                ' box gives 160 * (120 / 90) = 213.3, stored as 213. If the suffix
                                ' could not be read, dimen equals the box, so the width stays the
                                ' box width.
                                Dim scaleWidth As Integer = dimen.Width * (g_videoThumbPreviewData.height / dimen.Height)
                                If scaleWidth > g_videoThumbPreviewData.width Then scaleWidth = g_videoThumbPreviewData.width

                                l_readyCommand = l_readyCommand & "$(""#ezfphover_"" + ezfp_hoverpreviewid).width(" & scaleWidth & ");"
                                l_readyCommand = l_readyCommand & "$(""#ezfphover_"" + ezfp_hoverpreviewid).height(" & g_videoThumbPreviewData.height & ");"

                            End If

                        Case Else

                    End Select

                    ' Hides the play overlay while the animation is showing.
                    l_readyCommand = l_readyCommand & "$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = 3, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').css('visibility','hidden');"

                End If

                execJSScript(WebBrowser1, l_readyCommand)

            End If


        Catch ex As Exception

            ' Errors only surface as a message box when gEZFP_StackOverflowEnabled is set.
            ' Otherwise they are ignored.
            If gEZFP_StackOverflowEnabled Then MsgBox("Error 804 - Please report this to the Developer")

        End Try

    End Sub

    ''' <summary>
    ''' Undoes what ProgressChanged did to the page, then either starts the preview queued in newid
    ''' or resets the shared preview state.
    ''' </summary>
    Private Sub bgwThumbPreview_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwThumbPreview.RunWorkerCompleted

        If isVideoPageValidForHoverPreview() Then

            ' The script runs only if ezfp_hoverpreviewid is defined and not -1. Setting it to -1
            ' at the end makes a second run do nothing.
            Dim l_readyCommand As String = "if (typeof ezfp_hoverpreviewid !== 'undefined') { if (ezfp_hoverpreviewid != -1){ "

            Dim hoveritem As String = "'#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = 3, "g", "") & "' + ezfp_hoverpreviewid + '_img'"

            l_readyCommand = l_readyCommand & "$(" & hoveritem & ").show(); "

            l_readyCommand = l_readyCommand & "$('.ezfphovercontainer').remove();"

            ' Swaps the spinning refresh icon back to a play icon. The overlay is made visible
            ' again only if the mouse is still on this item (ezfp_current_preview_id).
            l_readyCommand = l_readyCommand & "$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = 3, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').removeClass('glyphicons-refresh').removeClass('spinning').addClass('glyphicons-play-button'); "

            l_readyCommand = l_readyCommand & "if(ezfp_hoverpreviewid == ezfp_current_preview_id){$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = 3, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').css('visibility','visible');} "


            Select Case g_videoThumbPreviewData.ezfp_hoverpreview_page_view
                Case 1, 2
                    l_readyCommand = l_readyCommand & "$(""#ezfp-media-img-container-"" + ezfp_hoverpreviewid).width(ezfp_hoverpreview_width); "
                    ' Restores the widths changed at progress 0. The original container width is
                    ' read back from its data-y attribute.
                    l_readyCommand = l_readyCommand & "if($(""#ezfpvideo-"" + ezfp_hoverpreviewid + ""-container"").attr('data-x') == '1'){$(""#ezfpvideo-"" + ezfp_hoverpreviewid + ""-container"").width($(""#ezfpvideo-"" + ezfp_hoverpreviewid + ""-container"").attr('data-y')); $('#container').isotope('reLayout');} "
                Case Else

            End Select

            l_readyCommand = l_readyCommand & "$('.' + ezfp_hoverpreviewid + '_info').each(function(){ $(this).css('visibility', 'hidden'); }); "

            l_readyCommand = l_readyCommand & " ezfp_hoverpreviewid = -1; "

            l_readyCommand = l_readyCommand & "}}"

            execJSScript(WebBrowser1, l_readyCommand)

            ' Preview thumbnails are removed before deciding what comes next.
            dokillEZFPThumbPreviewThumbnails()

            ' A non-zero newid means another item was hovered while this preview ran. Its preview
            ' starts at once instead of resetting the shared data.
            If g_videoThumbPreviewData.newid <> 0 Then
                g_videoThumbPreviewData.isPlaying = False
                doMovieThumbPreview(1, g_videoThumbPreviewData.newid, g_videoThumbPreviewData.newidx)
            Else
                resetMovieThumbPreviewData()
                doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
            End If

            Exit Sub
        End If

        resetMovieThumbPreviewData()


    End Sub

    ''' <summary>
    ''' Only sets the navigation key and enables tmrNavImages. The actual navigation happens later
    ''' in that timer's handler.
    ''' </summary>
    Public Sub doHomePictures() Implements FormSnapToggleFullScreen.doHomePictures

        ezfpImageNavigationData.key = tmrTimerKey.HomePictures
        tmrNavImages.Enabled = True


    End Sub

    Private Sub ShowMorePicturesFromSameFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMorePicturesFromSameFolderToolStripMenuItem.Click
        handlePictureContextMenu(EZFPHoverOptions.ShowMorePicturesFromSameFolder)
    End Sub

    ''' <summary>
    ''' Reads width and height from a file name ending in "_WIDTHxHEIGHT.ext". Both start at
    ''' thumbnailSize and keep that value when no such suffix exists.
    ''' </summary>
    Sub getDimensionsFromThumb(ByRef thumb As String, ByRef width As Integer, ByRef height As Integer, ByVal thumbnailSize As Integer)

        width = thumbnailSize
        height = thumbnailSize

        Try

            ' InStrRev returns a 1-based position, so thumb.Substring(idx) and Mid(thumb, idx + 1)
            ' both begin just after the underscore. For example, "abc_160x90.gif" gives
            ' "160x90.gif", then "160x90", so width is 160 and height is 90.
            Dim idx As Integer = InStrRev(thumb, "_")

            If idx > 0 Then

                Dim checkx As Integer = InStrRev(thumb.Substring(idx), "x")
                If checkx > 0 Then
                    Dim s As String = ""

                    s = Mid(thumb, idx + 1)
                    s = s.Replace(IO.Path.GetExtension(thumb), "")

                    ' Width is assigned first. For a suffix like "160x", width becomes 160 and the
                    ' failed height conversion leaves height at thumbnailSize.
                    width = s.Split("x")(0)
                    height = s.Split("x")(1)

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AddNewFolderCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewFolderCategoryToolStripMenuItem.Click

        Select Case mediaType

            Case mediaTypeEnum.movie
                doAddNewMediaContent(mediaTypeEnum.movie)

            Case mediaTypeEnum.picture
                doAddNewMediaContent(mediaTypeEnum.picture)

        End Select


    End Sub

    ''' <summary>
    ''' Movies go through doAddNewMediaContent. Pictures ask for a folder, and only a non-empty
    ''' choice that doAddPicturePath accepts refreshes the folder list, clears the image cache and
    ''' reopens the category.
    ''' </summary>
    Private Sub doAddNewFolderToCategory(ByVal category As String)

        Select Case mediaType

            Case mediaTypeEnum.movie
                doAddNewMediaContent(mediaTypeEnum.movie, category)

            Case mediaTypeEnum.picture

                If globalShowFolderBrowserDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                    ' get the selected folder
                    Dim tempPath As String = frmFolderBrowser.txtSelectedFolder.Text
                    If tempPath.Length > 0 Then


                        If frmSettings.doAddPicturePath(tempPath, category, False) Then

                            refreshPicFolders()

                            doClearNavigationImageDataCache()

                            doShowImageLibraryFolders(category, "", 0, False)

                        End If


                    End If

                End If


        End Select
    End Sub

    Private imagePathsRefreshed As Boolean
    ''' <summary>
    ''' mtype picks the action. The movie and picture enum values add library paths. 2 and 5 add a
    ''' folder to the current picture or video category. 3 and 4 add a picture or movie category.
    ''' The status bar is cleared in every case.
    ''' </summary>
    Public Sub doAddNewMediaContent(ByVal mtype As Integer, Optional ByVal category As String = "")

        Select Case mtype

            Case mediaTypeEnum.movie
                Dim addedPath As String = ""
                ' The update flags are reset before and after the call so that each add starts
                ' clean. videoPathsRefreshed is passed by reference into doVideoFoldersUpdated.
                frmSettings.moviePathsUpdated = False
                videoPathsRefreshed = False
                If frmSettings.addMoviePath(category, addedPath) AndAlso frmSettings.moviePathsUpdated Then
                    doVideoFoldersUpdated(True, False, addedPath, Nothing, videoPathsRefreshed)
                End If
                videoPathsRefreshed = False

            Case mediaTypeEnum.picture
                frmSettings.picCatsUpdated = False
                imagePathsRefreshed = False
                If frmSettings.addPicturePath("") AndAlso frmSettings.picCatsUpdated Then
                    doImageFoldersUpdated(False, False, imagePathsRefreshed)
                End If
                imagePathsRefreshed = False

            Case 2
                doAddNewFolderToCategory(currentinavData.category)

            Case 3
                If frmSettings.addPictureCategory("") Then
                    doImageContentSettingsChanged(True)
                End If

            Case 4
                If frmSettings.addMovieCategory("") Then
                    refreshPaths(2, False)
                    ' The category page is rebuilt right away only when that option is checked.
                    If optVidOptions6.Checked Then
                        doGenerateVideoCategoryPage(False)
                    End If
                End If

            Case 5
                doAddNewFolderToCategory(currentvnavData.category)

        End Select

        displayStatus("", False, -1, False)

    End Sub


    Private Sub CustomVideoThumbnailCreatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        doCreateCustomVideoThumbnail()
    End Sub


    Public Sub doShowTagImage(ByVal VideoTags As Integer, ByVal itm As Integer, ByVal tpath As String) Implements FormSnapToggleFullScreen.doShowTagImage

        showTagImage(VideoTags, itm, tpath, Me)

    End Sub

    Public Sub doHideTagImage() Implements FormSnapToggleFullScreen.doHideTagImage

        ' Closing happens only when the tag form is showing. Focus then returns to the main form.
        If frmTagImage.Visible Then
            frmTagImage.Close()
            Me.Focus()
            Me.BringToFront()
        End If


    End Sub


    ''' <summary>
    ''' typ 1 opens the picture library at the image's category. typ 2 runs a keyword search for
    ''' everything under the image's folder. Any other value just clears caches and filters.
    ''' </summary>
    Public Sub doShowImageByType(ByVal imgID As Integer, ByVal typ As Integer, Optional ByVal category As String = "", Optional ByVal fpath As String = "")

        Dim picIDX As Integer = -1

        ' Without a category and path, both come from the picture table. An unknown id exits
        ' before anything is cleared. A lookup failure leaves whatever was read before it.
        If category.Length = 0 And fpath.Length = 0 Then
            picIDX = doGetImageIndexById(imgID)
            If picIDX < 0 Then Exit Sub

            Try
                fpath = tblPictures(picIDX).fullpath
                category = getCategoryNameById(tblPictures(picIDX).categoryid.Value)
            Catch ex As Exception

            End Try

        End If

        doClearNavigationImageDataCache()

        clearSearchFilters(True)

        Select Case typ

            Case 1

                ' show pictures
                If filterpics <> "" Then
                    navData.lastfolder = ""
                    filterpics = ""
                End If

                doShowImageLibraryFolders(category, "", 0, False)


            Case 2

                ' After addSlash a trailing "*" is appended, so a folder such as "C:\pics" becomes
                ' a wildcard such as "C:\pics\*". Only the third keyword filter is left checked.
                fpath = addSlash(fpath)
                fpath = fpath & "*"
                VideoSearch.cmboKeyword1.Text = fpath
                VideoSearch.chkKeyPicFilter1.Checked = False
                VideoSearch.chkKeyPicFilter4.Checked = False
                VideoSearch.chkKeyPicFilter2.Checked = True

                ' Only the matching category is checked and all others are unchecked. An empty
                ' category leaves the list as it was.
                If category.Length > 0 Then
                    For i = 0 To VideoSearch.chkListDirectory1.Items.Count - 1
                        If VideoSearch.chkListDirectory1.Items(i).Equals(category) Then
                            VideoSearch.chkListDirectory1.SetItemChecked(i, True)
                        Else
                            VideoSearch.chkListDirectory1.SetItemChecked(i, False)
                        End If
                    Next
                End If

                performMediaSearch()


        End Select


    End Sub


    Public Sub doNavMediaItemByID(ByVal ID As Integer) Implements FormSnapToggleFullScreen.doNavMediaItemByID

        Select Case mediaType

            Case mediaTypeEnum.movie

                ' The search is driven by the global g_SearchVideoByID, which must be set before
                ' performMediaSearch. Pictures use g_SearchImageByID in the same way.
                g_SearchVideoByID = ID
                doClearNavigationVideoDataCache()

                clearSearchFilters(True)

                ensureAllVideosIsChecked()
                performMediaSearch()

            Case mediaTypeEnum.picture

                g_SearchImageByID = ID
                doClearNavigationImageDataCache()

                clearSearchFilters(True)

                performMediaSearch()


        End Select


    End Sub

    Public Sub doShowVideoByCategory(ByVal idx As Integer, Optional ByVal category As String = "")

        doClearNavigationVideoDataCache()

        clearSearchFilters(True)

        ' Without an explicit category, the category column of grid row idx is used.
        If category.Length = 0 Then
            category = videogrid_getRowDataByIndex(idx, "category")
        End If

        doShowCategory(category)

    End Sub

    ''' <summary>
    ''' Same wildcard folder search as doShowImageByType, but on the video keyword controls. An
    ''' explicit inpath overrides the grid row's fullpath, and movieID is not used.
    ''' </summary>
    Public Sub doShowVideoByPath(ByVal idx As Integer, ByVal movieID As Integer, Optional ByVal inpath As String = "")

        doClearNavigationVideoDataCache()

        clearSearchFilters(True)

        ensureAllVideosIsChecked()

        Dim vpath As String = ""

        If inpath.Trim.Length > 0 Then
            vpath = inpath.Trim
        Else
            vpath = videogrid_getRowDataByIndex(idx, "fullpath")
        End If

        vpath = addSlash(vpath)

        vpath = vpath & "*"
        VideoSearch.cmboKeyword.Text = vpath
        VideoSearch.chkKeyFilter1.Checked = False
        VideoSearch.chkKeyFilter4.Checked = False
        VideoSearch.chkKeyFilter2.Checked = True

        performMediaSearch()

    End Sub

    ''' <summary>
    ''' True when either Ctrl key or either Shift key is held.
    ''' </summary>
    Private Function isUserCommandKeyPressed() As Boolean

        If (isKeyPressed(System.Windows.Input.Key.LeftCtrl) Or isKeyPressed(System.Windows.Input.Key.RightCtrl)) Then

            Return True

        ElseIf (isKeyPressed(System.Windows.Input.Key.LeftShift) Or isKeyPressed(System.Windows.Input.Key.RightShift)) Then

            Return True

        Else

            Return False

        End If

    End Function

End Class
