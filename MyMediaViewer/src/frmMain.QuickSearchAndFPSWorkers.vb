' Runs the main form's background jobs and the handlers around them. A quick-search worker builds
' a sorted, filtered suggestion list into ezfpquickSearchDropDownParams, and its completion
' handler pushes that list into the visible embedded page as a JavaScript array. A frame-rate
' worker works through g_videoFPSDict, reports each result to the UI thread for display, and
' restarts itself while entries are still pending. A folder-count worker fills
' g_searchMatchingContent for the folder message. The rest queues image thumbnail remakes,
' launches clips, and handles small menu and settings toggles.
#Region "Imports"

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports AxWMPLib
Imports gTrackBar
Imports HtmlAgilityPack
Imports MadMilkman.Ini
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports SharpCompress
Imports System.Globalization
Imports MyMediaViewer.modMain
Imports System.Data.Entity.Infrastructure
Imports System.Data.SqlServerCe
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports MyMediaViewer.module2
Imports System.Net
Imports Newtonsoft.Json
Imports System.Data.Entity
Imports Ionic.Zip
Imports System.Security.Cryptography
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports MyMediaViewer.RangeTickBar

#End Region

#Region "Public Class frmMain"

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Private/Internal frmMain Variables"

#End Region

#Region "Public Methods and Functions"

    ''' <summary>
    ''' Added 4.0.8
    ''' </summary>

    Private Const SEE_MASK_NOCLOSEPROCESS As Integer = &H40

    ''' <summary>
    ''' Added 4.0.6
    ''' Search quick search html/javascript templates and combobox lists for text and display matches to user
    ''' </summary>
    Private Sub bgwQuickSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwQuickSearch.DoWork

        ' The DoWork and RunWorkerCompleted handlers pass the filter, the cached criteria and the
        ' output only through ezfpquickSearchDropDownParams, so RunWorkerCompleted must read what
        ' this method leaves there. Each loop checks for cancellation so a newer search can stop
        ' this one early.
        If Not bgwQuickSearch.CancellationPending Then

            ' A blank filter skips the search entirely, and cmd 99 tells the completion handler to
            ' push nothing to the page.
            If ezfpquickSearchDropDownParams.filter.Trim.Length = 0 Then
                ' clear results
                ezfpquickSearchDropDownParams.vPageHTML.Clear()
                ezfpquickSearchDropDownParams.cmd = 99
            Else
                Dim listIdx As Integer = 0
                Dim fidx As Integer = 0

                ' The sorted list is built only while empty, so later searches reuse the cached
                ' criteria. Keys are lower-cased with the invariant culture to drop case-only
                ' duplicates, and the first spelling seen is kept as the value: "Beach" then
                ' "beach" leaves one key "beach" holding "Beach".
                If ezfpquickSearchDropDownParams.sortlist.Count = 0 Then
                    ' add criteria
                    For Each item As Object In ezfpquickSearchDropDownParams.cmbo
                        If bgwQuickSearch.CancellationPending Then
                            Exit Sub
                        End If
                        Dim cmboText As String = CStr(item)
                        If Not ezfpquickSearchDropDownParams.sortlist.ContainsKey(cmboText.ToLower(CultureInfo.InvariantCulture)) Then
                            ezfpquickSearchDropDownParams.sortlist.Add(cmboText.ToLower(CultureInfo.InvariantCulture), cmboText)
                        End If
                    Next

                    If Not IsNothing(searchCrit) Then
                        If searchCrit.Count > 0 Then
                            For listIdx = 0 To searchCrit.Count - 1
                                ' Entry 1 of each criteria list is a type marker, not a
                                ' suggestion. It decides whether the rest of that list is used for
                                ' the current media type and is never added itself.
                                For fidx = 1 To searchCrit(listIdx).Count
                                    If bgwQuickSearch.CancellationPending Then
                                        Exit Sub
                                    End If
                                    Dim cmboText As String = CStr(searchCrit(listIdx)(fidx))
                                    If fidx = 1 Then
                                        Select Case mediaType
                                            Case mediaTypes.video
                                                ' For videos, lists whose marker starts with B or M
                                                ' before UDELIM go on to entries 2 and up. Any other
                                                ' marker leaves the inner loop and skips the whole
                                                ' list.
                                                Select Case Split(searchCrit(listIdx)(fidx).ToString, UDELIM)(0)
                                                    Case "B"
                                                        Continue For
                                                    Case "M"
                                                        Continue For
                                                End Select
                                                Exit For
                                            Case mediaTypes.picture
                                                ' For pictures, B and P markers are accepted in the
                                                ' same way. For any media type other than video or
                                                ' picture, the Select matches nothing, so only entry
                                                ' 1 is skipped and every later entry is added.
                                                Select Case Split(CStr(searchCrit(listIdx)(fidx)), UDELIM)(0)
                                                    Case "B"
                                                        Continue For
                                                    Case "P"
                                                        Continue For
                                                End Select
                                                Exit For
                                        End Select
                                        Continue For
                                    End If
                                    If Not ezfpquickSearchDropDownParams.sortlist.ContainsKey(cmboText.ToLower(CultureInfo.InvariantCulture)) Then ezfpquickSearchDropDownParams.sortlist.Add(cmboText.ToLower(CultureInfo.InvariantCulture), cmboText)
                                Next
                            Next
                        End If
                    End If
                End If

                Dim qfound As Boolean = False
                ' Sorting the lower-cased keys gives case-insensitive alphabetical order while the
                ' original spelling is still shown.
                Dim sortedlist As List(Of String) = ezfpquickSearchDropDownParams.sortlist.Keys.ToList
                sortedlist.Sort()

                ' sort criteria and search for matches
                For Each item As String In sortedlist
                    If bgwQuickSearch.CancellationPending Then
                        Exit Sub
                    End If
                    Dim cmboText As String = ezfpquickSearchDropDownParams.sortlist(item)
                    qfound = False
                    If ezfpquickSearchDropDownParams.filter.Trim.Length > 0 Then
                        ' The filter is matched as a substring anywhere in the lower-cased text.
                        ' For example, the filter "ach" matches "Beach".
                        If LCase(cmboText).IndexOf(ezfpquickSearchDropDownParams.filter) > -1 Then qfound = True
                    Else
                        qfound = True
                    End If
                    If qfound Then
                        If ezfpquickSearchDropDownParams.vPageHTML.Length > 0 Then ezfpquickSearchDropDownParams.vPageHTML.Append(",")
                        ' Backslashes are doubled and double quotes dropped so each item stays one
                        ' JavaScript string literal; then HTML-encoding applies. For example, Tom
                        ' & "Jerry" becomes "Tom &amp; Jerry".
                        ezfpquickSearchDropDownParams.vPageHTML.Append(Chr(34) & WebUtility.HtmlEncode(cmboText.Replace("\", "\\").Replace(Chr(34), "")) & Chr(34))
                    End If
                Next
                ' Tells the completion handler to replace the page's suggestions with the built
                ' array.
                ezfpquickSearchDropDownParams.cmd = ezfpQuickSearchSuggestionParams.ezfpQSS_ADD
            End If
        End If
    End Sub
    Private Sub bgwQuickSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwQuickSearch.RunWorkerCompleted
        ' A pending cancellation means a newer search is on its way, so these stale results are
        ' dropped.
        If bgwQuickSearch.CancellationPending Then
            Exit Sub
        End If
        Dim vExecBrowser As System.Windows.Forms.WebBrowser

        ' Picks the page showing the current list. Video uses WebBrowser3 while clips or a
        ' playlist are shown and WebBrowser1 otherwise, and every other media type uses
        ' WebBrowser2.
        Select Case mediaType
            Case mediaTypes.video
                If bShowingVideoClips Or bShowingPlaylist Then
                    vExecBrowser = Me.WebBrowser3
                Else
                    vExecBrowser = Me.WebBrowser1
                End If
            Case Else
                vExecBrowser = Me.WebBrowser2
        End Select

        Select Case ezfpquickSearchDropDownParams.cmd
            Case 99
                Exit Sub
            Case Else
                If ezfpquickSearchDropDownParams.vPageHTML.Length > 0 Then
                    ' The page's suggestion list is cleared before the new array is added, then
                    ' the lookup is run again so the dropdown shows matches for what is typed.
                    ' Nothing is sent when no item matched.
                    execJSScript(vExecBrowser, "ezfpQuickSearchSuggestions.clear(); ezfpQuickSearchSuggestions.add([" & ezfpquickSearchDropDownParams.vPageHTML.ToString() & "]); inputezfpQuickSearch.calllookup();", False)
                End If
        End Select

    End Sub

    Private Sub BookmarkPlayVideo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BookmarkPlayVideo.Click
        doClipContextMenuPlay()
    End Sub
    Private Sub doClipContextMenuPlay()
        ' A key of -1 means no clip is selected. Playback is started by clicking the clip's play
        ' image in the page, and any script error is ignored.
        If selectedVideoClipKey > -1 Then
            Try
                execJSScript(Me.WebBrowser3, "$('#itmplay" & CStr(selectedVideoClipKey) & "_img').click();", False)
            Catch ex As Exception
                ' we tried
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Launches an external player for the selected clip. selectedVideoClipKey must index a valid
    ''' entry in g_ezfpVideoObject.
    ''' </summary>
    Private Sub doClipContextMenuPlaySeparate(exefile As String, videofilename As String)
        Dim paramstring As String = ""
        Dim customparams As String = doGetSelectedCustomPlayerParam("commandline", exefile)
        ' Only clips add start and end time arguments. For example, player parameters "-fs" and
        ' clip parameters "--start 10" give " -fs --start 10".
        If g_ezfpVideoObject(selectedVideoClipKey).isclip Then
            paramstring = getCustomMediaPlayerCommandLineParams(videofilename, g_ezfpVideoObject.Item(selectedVideoClipKey).starttime, g_ezfpVideoObject.Item(selectedVideoClipKey).endtime, exefile)
            If paramstring.Length > 0 Then
                customparams &= " " & paramstring
            End If
        End If
        ' After trimming, one leading space is added back only when there are parameters, so a
        ' player with no parameters gets just the quoted file name.
        customparams = customparams.Trim
        If customparams.Length > 0 Then
            customparams = " " & customparams
        End If
        ' Both the executable and the video path are quoted so paths with spaces stay single
        ' arguments.
        Process.Start(Chr(34) & exefile & Chr(34), Chr(34) & videofilename & Chr(34) & customparams)
    End Sub
    Private Sub doVideoClipResizeThumbnails(ByVal newThumbnailSize As Integer)
        ' The Static value is read from the configuration once per form instance and then tracks
        ' the last saved size.
        Static ezfpvideoclipbasethumbnail As Integer = CInt(Val(getConfigValueByParam("videoclipbasethumbnail")))
        ' A new size is saved only when it moves at least EZFP_VIDEOCLIP_BASETHUMBSIZE away from
        ' the last saved size. If the stored size were 200 and the step 20, then 215 would not be
        ' written, but 220 or 180 would.
        If newThumbnailSize >= ezfpvideoclipbasethumbnail + EZFP_VIDEOCLIP_BASETHUMBSIZE Or newThumbnailSize <= ezfpvideoclipbasethumbnail - EZFP_VIDEOCLIP_BASETHUMBSIZE Then
            setConfigValueByParam("videoclipbasethumbnail", CStr(newThumbnailSize), Nothing, False, True)
            ezfpvideoclipbasethumbnail = newThumbnailSize
        End If
    End Sub
    Public Sub doMaintainFolderTags(foldernode As String)
        ' Folder tags are edited through the movie info dialog, with the folder path marked by the
        ' EZFP_CONTENT_FOLDER prefix, and only when the folder exists on disk.
        If System.IO.Directory.Exists(foldernode) Then
            showMovieInfoDialog(EZFP_CONTENT_FOLDER & foldernode, True, False, False, True, -1, -1, -1, -1, "", -1, False)
        End If
    End Sub
    Private Sub tsRemakeImageThumbnailsSelected_Click(sender As Object, e As EventArgs)
        doImageRemakeThumbnails(ezfpRemakeRequestCMD.ezfpMakeSelectedThumbnails)
    End Sub
    Private Sub tsRemakeImageThumbnailsAll_Click(sender As Object, e As EventArgs)
        doImageRemakeThumbnails(ezfpRemakeRequestCMD.ezfpMakeAllThumbnails)
    End Sub
    Private Sub doSetupThumbnailItemForRemake(ByRef result As pictures)
        ' The existing thumbnail file name is reused, so the remade thumbnail overwrites it in
        ' place.
        Dim fn As String = getImageThumbnailByID(result.ID)
        validateImageThumbFilenameLength(fn)
        ' Both page images for this picture are reset to the spacer. The grid image is also given
        ' the lazy class, so the page loads the new thumbnail again once it is ready.
        execJSScript(WebBrowser2, "if($(" & Chr(34) & "#" & CStr(result.ID) & Chr(34) & ")){$(" & Chr(34) & "#" & CStr(result.ID) & Chr(34) & ").attr(" & Chr(34) & "src" & Chr(34) & "," & Chr(34) & EZFP_THUMBNAIL_SPACER & Chr(34) & "); $(" & Chr(34) & "#" & CStr(result.ID) & Chr(34) & ").addClass(" & Chr(34) & "ezfp-lazy" & Chr(34) & ");}", False)
        execJSScript(WebBrowser2, "if($(" & Chr(34) & "#g" & CStr(result.ID) & "_img" & Chr(34) & ")){$(" & Chr(34) & "#" & "g" & CStr(result.ID) & "_img" & Chr(34) & ").attr(" & Chr(34) & "src" & Chr(34) & "," & Chr(34) & EZFP_THUMBNAIL_SPACER & Chr(34) & ");}", False)

        Dim workitem As New pictureThumbnailWork
        workitem.fileName = result.fullpath & result.filename
        workitem.newfileName = ezfpImageThumbFolder & fn
        workitem.origthumbname = ezfpImageThumbFolder & fn
        ' A resize percentage of zero and zero width and height leave sizing to the thumbnail
        ' worker. updateDB and updatepage ask it to record the result and refresh the page.
        workitem.percentResize = 0
        workitem.updateDB = True
        workitem.pwidth = 0
        workitem.pheight = 0
        workitem.imgID = CStr(result.ID)
        workitem.done = False
        workitem.tSize = 1
        ' mpos is the picture's position in the current image list, which the worker command also
        ' receives.
        workitem.mpos = doGetImageIndexById(result.ID)
        workitem.updatepage = True
        workitem.HQ = True
        doThumbnailWorkerCommand(1, False, Nothing, workitem.mpos, workitem)
    End Sub
    Public Sub doImageRemakeThumbnails(cmd As Integer)
        ' go thru selected files and re-do thumbnails
        If areLQThumbGeneratorsRunning() Or areHQThumbGeneratorsRunning() Then
            frmEZFPMessageBox.showEZFPMsgBox("Image thumbnails are still being generated, please wait", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            Dim clearselections As Boolean = False
            Dim mediaimages As List(Of pictures)
            ' With the "selected" command and nothing selected, the current picture is selected
            ' for this run and the selection is cleared again afterwards.
            If getSelectedImages_Count() = 0 And cmd = ezfpRemakeRequestCMD.ezfpMakeSelectedThumbnails Then
                clearselections = True
                toggleSelectedImage_ByID(currentPictureID, True)
            End If
            ' Every command other than ezfpMakeSelectedThumbnails remakes thumbnails for all
            ' pictures in tblPictures.
            If cmd <> ezfpRemakeRequestCMD.ezfpMakeSelectedThumbnails Then
                mediaimages = tblPictures
            Else
                mediaimages = tblPictures.FindAll(Function(t) t.selected)
            End If
            For Each result As pictures In mediaimages
                doSetupThumbnailItemForRemake(result)
            Next
            If clearselections Then
                doClearSelectedImages()
            End If
            ' The generator is launched only when thumbWorker holds queued items.
            If thumbWorker.Count > 0 Then
                doLaunchImageThumbnailProcess(False)
            End If
        End If
    End Sub
    Private Sub ShowImageFoldercategoryInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowImageFoldercategoryInfoToolStripMenuItem.Click
        doFolderCategoryMenuOption(1)
    End Sub
    Private Sub bgwVideoFPSGenerator_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwVideoFPSGenerator.DoWork
        ' Works on a snapshot of the dictionary's values, so entries can be written back without
        ' breaking the enumeration. Passes repeat until one full pass finds nothing pending, which
        ' also picks up entries added during a pass.
        If g_videoFPSDict.Count > 0 Then
            Dim looping As Boolean = True

            While looping

                looping = False

                For Each fps As videoFPSObject In g_videoFPSDict.Values.ToList

                    If Not fps.completed Then
                        looping = True
                        ' The entry is marked completed before its frame rate is read, so each
                        ' entry is handled at most once even if the read gives no useful value.
                        fps.completed = True
                        fps.fps = doGetVideoFPS(fps.videoname, CInt(fps.movieID), False)
                        ' The updated object is stored back under its movie ID and then reported
                        ' to the UI thread, which updates the page.
                        g_videoFPSDict(fps.movieID) = fps
                        bgwVideoFPSGenerator.ReportProgress(1, fps)
                    End If

                    ' Cancellation is checked after each item and after each pass. Setting
                    ' e.Cancel makes RunWorkerCompleted see the run as cancelled.
                    If bgwVideoFPSGenerator.CancellationPending Then
                        Exit For
                    End If

                Next

                If bgwVideoFPSGenerator.CancellationPending Then
                    Exit While
                End If

            End While

            If bgwVideoFPSGenerator.CancellationPending Then
                e.Cancel = True
            End If
        End If

    End Sub
    Private Sub bgwVideoFPSGenerator_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwVideoFPSGenerator.ProgressChanged
        Try
            If bgwVideoFPSGenerator.CancellationPending Then
                Exit Sub
            End If

            ' Runs on the UI thread with the object from ReportProgress. The "#.00" format gives
            ' 29.97 as "29.97", 25 as "25.00" and 0.5 as ".50".
            Dim fps As videoFPSObject = e.UserState

            ' In the playlist only elements that exist are updated. Otherwise both the grid cell
            ' and the grid's stored data get the new value, and script errors are ignored.
            If bShowingPlaylist Then
                execJSScript(WebBrowser3, "if($(" & Chr(34) & ".cfps" & fps.movieID & Chr(34) & ").length){$(" & Chr(34) & ".cfps" & fps.movieID & Chr(34) & ").text(" & Chr(34) & Format(fps.fps, "#.00") & Chr(34) & ");}", False)
            Else
                execJSScript(WebBrowser1, "$(" & Chr(34) & "#gfps" & fps.movieID & Chr(34) & ").text(" & Chr(34) & Format(fps.fps, "#.00") & Chr(34) & ");", False)
                videogrid_doUpdateData(fps.movieID, fps.idx, "fps", fps.fps)
            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub bgwVideoFPSGenerator_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVideoFPSGenerator.RunWorkerCompleted
        ' Entries added after the worker's last pass are still pending, so the worker starts again
        ' for them. IsBusy is already false at this point, so RunWorkerAsync is allowed here.
        If Not e.Cancelled Then
            Dim looping As Boolean = False
            For Each fps As videoFPSObject In g_videoFPSDict.Values.ToList
                If Not fps.completed Then
                    looping = True
                    Exit For
                End If
            Next

            If looping Then
                bgwVideoFPSGenerator.RunWorkerAsync()
            Else
                g_videoFPSDict.Clear()
            End If

        Else
            ' A cancelled run drops every pending entry, not just the finished ones.
            g_videoFPSDict.Clear()
        End If
    End Sub
    Private Sub ChooseCustomThumbnailToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles VideoThumbnailToolStripMenuItem.DropDownOpening
        ' The menu text is rebuilt each time the dropdown opens, so it shows the current settings,
        ' for example "Remake for selected videos (4 x 3 with header)".
        RemakeForThisVideoToolStripMenuItem.Text = "Remake for selected videos (" & frmSettings.txtVidThumbCols.Value & " x " & frmSettings.txtVidThumbRows.Value & If(frmSettings.chkDisplayThumbHeader.Checked, " with header", " no header") & ")"
    End Sub
    Private Sub chkShowImageTagPanelHoverThumbnails_Click(sender As Object, e As EventArgs) Handles chkShowImageTagPanelHoverThumbnails.Click
        ' The image and video panel options both flip the same settings checkbox, so they share
        ' one hover-thumbnail setting.
        frmSettings.chkShowMouseoverFolderThumbnail.Checked = Not frmSettings.chkShowMouseoverFolderThumbnail.Checked
    End Sub

    Private Sub chkShowVideoTagPanelHoverThumbnails_Click(sender As Object, e As EventArgs) Handles chkShowVideoTagPanelHoverThumbnails.Click
        frmSettings.chkShowMouseoverFolderThumbnail.Checked = Not frmSettings.chkShowMouseoverFolderThumbnail.Checked
    End Sub

    Private Sub RemakeThumbnailSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemakeThumbnailSettingsToolStripMenuItem.Click
        displaySettings(EZFPSettingsFormTab.videoremakethumbnails, Me)
    End Sub

    Private Sub tsShowSQL_Click(sender As Object, e As EventArgs) Handles tsShowSQL.Click
        ' Toggling SQL display is allowed only in developer mode. The menu text and the
        ' confirmation both show the new state.
        If gEZFPDeveloperMode Then
            gEZFPShowSQL = Not gEZFPShowSQL
            tsShowSQL.Text = IIf(gEZFPShowSQL, "Hide SQL", "Show SQL")
            frmEZFPMessageBox.showEZFPMsgBox("Show SQL " & IIf(gEZFPShowSQL, "ON", "OFF"), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Public Sub doDebugLogIt(ByVal msg As String)
        ' Passes False as DebugLogIt's second argument.
        DebugLogIt(msg, False)
    End Sub
    Private Sub bgwContentCountByFolder_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwContentCountByFolder.DoWork
        ' The worker opens its own database context, separate from the UI thread's, and disposes
        ' it when the count is done.
        Dim vdbCounter As mmvdbEntities = New mmvdbEntities()
        doOpenDBEntities(vdbCounter, False)
        Dim countparams As contentCountParams
        countparams = Nothing
        countparams.mtype = mediaType
        countparams.count = 0
        ' The shared count state and both folder-message flags are reset before counting, so a new
        ' count starts from zero.
        With g_backgroundContentCountByFolder
            .cancel = False
            .maxreached = False
            .total = 0
        End With

        g_searchMatchingContent.hasimageFolderMsg = False
        g_searchMatchingContent.hasvideoFolderMsg = False

        Try
            ' Counting crosses media types: a single current video counts pictures in its folder,
            ' and a single current image counts movies in its folder. With zero or several current
            ' items the count stays 0, and any query error also leaves 0.
            Select Case mediaType
                Case mediaTypes.video
                    If EZFPCurrentMediaInfo_Videos.Count = 1 Then
                        countparams.count = doGetContentCountByDirectory(EZFPCurrentMediaInfo_Videos.Values(0).path, mediaTypes.picture, CStr(e.Argument))
                        countparams.path = EZFPCurrentMediaInfo_Videos.Values(0).path
                    End If
                Case mediaTypes.pictures
                    If EZFPCurrentMediaInfo_Images.Count = 1 Then
                        countparams.count = doGetContentCountByDirectory(EZFPCurrentMediaInfo_Images.Values(0).path, mediaTypes.movie, CStr(e.Argument))
                        countparams.path = EZFPCurrentMediaInfo_Images.Values(0).path
                    End If
            End Select

        Catch ex As Exception

        End Try
        vdbCounter.Dispose()
        ' A cancelled count reports 0, and mtype keeps the media type seen when the worker
        ' started.
        If bgwContentCountByFolder.CancellationPending Then
            countparams.count = 0
        End If
        e.Result = countparams
    End Sub

    Private Sub bgwContentCountByFolder_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwContentCountByFolder.RunWorkerCompleted
        ' set the count message
        If bgwContentCountByFolder.CancellationPending Then
            Exit Sub
        End If
        ' The result's mtype, not the current media type, chooses which page and message are
        ' updated.
        Dim countresult As contentCountParams = e.Result
        ' the count query is real slow, too slow for hover for more information
        Select Case countresult.mtype
            Case mediaTypes.video
                ' ******
                ' check if video folder/tag info is showing, if not, process it
                ' ******
                If g_searchMatchingContent.hasvideoTagMsg Then
                    Exit Sub
                End If
                g_searchMatchingContent.videoCmd = MaxMatchingContentMsgInfo.infoMessage
                ' The message, its folder and the has-message flag are stored in
                ' g_searchMatchingContent before the link is toggled in WebBrowser1. An empty
                ' message leaves the flag false.
                g_searchMatchingContent.videoMessage = getMatchingMediaText(mediaTypes.picture, 0, countresult.count, g_backgroundContentCountByFolder.maxreached)
                If g_searchMatchingContent.videoMessage.Trim.Length > 0 Then
                    g_searchMatchingContent.hasvideoFolderMsg = True
                End If
                g_searchMatchingContent.videoFolder = countresult.path
                doToggleMediaContentLink(mediaTypes.video, g_searchMatchingContent.videoMessage, WebBrowser1, True)
            Case mediaTypes.pictures
                ' ******
                ' check if image folder/tag info is showing, if not, process it
                ' ******
                If g_searchMatchingContent.hasimageTagMsg Then
                    Exit Sub
                End If
                g_searchMatchingContent.imageCmd = MaxMatchingContentMsgInfo.infoMessage
                ' Images get the same treatment with the video text and WebBrowser2. For example,
                ' a count of 12 from the movie query is turned into the page's message by
                ' getMatchingMediaText.
                g_searchMatchingContent.imageMessage = getMatchingMediaText(mediaTypes.video, 0, countresult.count, g_backgroundContentCountByFolder.maxreached)
                If g_searchMatchingContent.imageMessage.Trim.Length > 0 Then
                    g_searchMatchingContent.hasimageFolderMsg = True
                End If
                g_searchMatchingContent.imageFolder = countresult.path
                doToggleMediaContentLink(mediaTypes.pictures, g_searchMatchingContent.imageMessage, WebBrowser2, True)
        End Select

    End Sub

    Public Sub doShowEZFPInfoMessage(ByVal msg As String, ByRef wb As System.Windows.Forms.WebBrowser, Optional onlyShowIfAllowed As Boolean = False, Optional ele As String = "", Optional add As Boolean = False, Optional remove As Boolean = False)
        ' Messages are suppressed only when the caller asks to respect suppression and the global
        ' suppress flag is set.
        If onlyShowIfAllowed AndAlso gEZFPSuppressInfoMessages Then
            Exit Sub
        End If
        Try
            ' A named element chooses the element form of the script call. add takes precedence
            ' over remove, and with neither the message is set on the element. Script errors are
            ' ignored.
            If ele.Trim.Length > 0 Then
                If add Then
                    execJSScript(wb, "showEZFPInfoMessageElementAdd(" + Chr(34) + msg + Chr(34) + ", " + Chr(34) + ele + Chr(34) + ");", False)
                ElseIf remove Then
                    execJSScript(wb, "showEZFPInfoMessageElementRemove(" + Chr(34) + msg + Chr(34) + ", " + Chr(34) + ele + Chr(34) + ");", False)
                Else
                    execJSScript(wb, "showEZFPInfoMessageElement(" + Chr(34) + msg + Chr(34) + ", " + Chr(34) + ele + Chr(34) + ");", False)
                End If
            Else
                execJSScript(wb, "showEZFPInfoMessage(" + Chr(34) + msg + Chr(34) + ");", False)
            End If
        Catch ex As Exception
            ' we tried
        End Try

    End Sub

    Public Sub doShowTagImageByIdx(idx As Integer, tag As String)
        ' Passes this form along so the shared routine can work on it.
        doGlobalShowTagImageByIdx(idx, tag, Me)
    End Sub

#End Region

End Class

#End Region
