' Handles main-form menu actions: opening the current picture in an external viewer, launching the
' video tools window, gathering selected videos, building a list file for combining videos, and
' adding, removing, clearing, copying or pasting tags and cast on media. The click handlers read
' the late-bound sender's Tag (or its cmd, data and Owner.ownerType) and dispatch on it. Tag
' changes collect keywords into a dictionary and hand them to doUpdateMediaContentWithTags. The
' per-item routines doUpdateVideoWithTags and doUpdateVideoClipWithTags load an item's current
' keywords, optionally clear them or copy them to the clipboard, and then write the new set back.
' The code shares global state such as gPicture, g_videoSelectedParams, g_ezfpVideoObject,
' g_ClipboardTags, bShowingVideoClips and bShowingPlaylist.
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports AxWMPLib
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Security.Permissions
Imports Ionic
Imports ExpTreeLib
Imports gTrackBar


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen 'only applicable to frmMain




    ''' <summary>
    ''' The Tag prefix selects the action. "SYS:" runs a command line from g_AssociatedFile,
    ''' "CHOOSE:" lets the user browse for a viewer, and "EXE:" runs the given executable directly.
    ''' Any other tag falls back to handlePictureContextMenu(5). In each launch case the current
    ''' picture path gPicture is passed as a quoted argument.
    ''' </summary>
    Public Sub PictureOpenWith_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim appcommand As String = ""

        If sender.tag.ToString.StartsWith("SYS:") Then
            Dim runcommand As String = ""

            runcommand = g_AssociatedFile(Replace(sender.tag, "SYS:", ""))
            ' The quoted placeholders are replaced first so the bare %1/%L replacements below do
            ' not wrap an already quoted path in a second pair of quotes.
            runcommand = Replace(runcommand, Chr(34) & "%1" & Chr(34), Chr(34) & gPicture & Chr(34))
            runcommand = Replace(runcommand, Chr(34) & "%L" & Chr(34), Chr(34) & gPicture & Chr(34))
            runcommand = Replace(runcommand, "%1", Chr(34) & gPicture & Chr(34))
            runcommand = Replace(runcommand, "%L", Chr(34) & gPicture & Chr(34))

            ' This assumes the command starts with a quoted path ending in .exe". For "C:\v.exe"
            ' "p", InStr finds .exe" at 6, so Mid(…, 2, 8) gives C:\v.exe without quotes. The
            ' argument part starts at 6 + 6 = 12, which is "p".
            appcommand = Mid(runcommand, 2, InStr(runcommand, ".exe" & Chr(34)) + 2)

            runImageViewer(appcommand, Mid(runcommand, InStr(runcommand, ".exe" & Chr(34)) + 6))
            Exit Sub
        ElseIf sender.tag.ToString.StartsWith("CHOOSE:") Then
            'need to launch file chooser
            frmSettings.OpenFileDialog1.DefaultExt = "exe"
            frmSettings.OpenFileDialog1.FileName = "*.exe"
            frmSettings.OpenFileDialog1.Title = "Select Image viewer"

            If frmSettings.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                appcommand = frmSettings.OpenFileDialog1.FileName
                ' Choosing the application's own EazyFlixPix.exe clears the choice, so it is
                ' neither launched nor stored as a viewer.
                If appcommand.Equals(getNativePath(LocalAppDataFolder & "\EazyFlixPix.exe")) Then
                    appcommand = ""
                End If
                ' The "*" test rejects the dialog's untouched "*.exe" file name.
                If appcommand <> "" And InStr(appcommand, "*") <= 0 Then
                    ' The viewer is saved to the database only when runImageViewer reports
                    ' success.
                    If runImageViewer(appcommand, Chr(34) & gPicture & Chr(34)) Then
                        frmSettings.doAddNewImageViewerToDB(appcommand)
                        Exit Sub
                    End If
                End If
            End If
        ElseIf sender.tag.ToString.StartsWith("EXE:") Then
            appcommand = sender.tag.ToString.Replace("EXE:", "")
            runImageViewer(appcommand, Chr(34) & gPicture & Chr(34))
            Exit Sub
        Else
            handlePictureContextMenu(5)
        End If
    End Sub

    ''' <summary>
    ''' When the tools window is already open, any request except combineVideos just brings it to
    ''' the front. A combineVideos request instead passes the window's visibility to doInitMe, so it
    ''' can add to the open session. Nothing is shown if doInitMe returns False.
    ''' </summary>
    Private Sub ShowVideoTools(ByVal _VideoToolType As VideoToolType, ByVal ownerType As Integer)
        If frmVideoTools.Visible And Not _VideoToolType.Equals(VideoToolType.combineVideos) Then
            frmVideoTools.BringToFront()
            Exit Sub
        End If

        Select Case _VideoToolType
            Case VideoToolType.animatedGIF
                ' Animated GIF creation is refused, with a message naming the OS, when
                ' GetOSVersion() returns more than 3.
                If GetOSVersion() > 3 Then
                    frmEZFPMessageBox.showEZFPMsgBox(("This functionality is not compatible with your Windows operating system (" & GetOSVersionName() & ")"), vbOKOnly + vbInformation, , "EazyFlixPix")
                    Exit Sub
                End If
        End Select
        If frmVideoTools.doInitMe(_VideoToolType, ownerType, If(_VideoToolType.Equals(VideoToolType.combineVideos), frmVideoTools.Visible, False)) Then
            Select Case _VideoToolType
                Case VideoToolType.combineVideos
                    ' An open combine window is refreshed in place rather than reinitialised. The
                    ' combine window is shown modeless so the main form stays usable, while every
                    ' other tool is shown modally.
                    If _VideoToolType.Equals(VideoToolType.combineVideos) AndAlso
                        frmVideoTools.Visible Then
                        'bring this screen up, not the other one
                        frmVideoTools.doRefreshCombineUI()
                        frmVideoTools.BringToFront()
                    Else
                        frmVideoTools.VideoToolsInitForm()
                        frmVideoTools.Show(Me)
                    End If
                Case Else
                    frmVideoTools.VideoToolsInitForm()
                    frmVideoTools.ShowDialog(Me)
            End Select

        End If
    End Sub


    ''' <summary>
    ''' The Tag holds "&lt;tool type&gt;" and "&lt;ownerType&gt;" separated by UDELIM. The first
    ''' part is converted implicitly to VideoToolType and the second to an Integer.
    ''' </summary>
    Public Sub videoToolsMenu_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim arguments() As String

        arguments = Split(sender.tag, UDELIM)

        ShowVideoTools(arguments(0), CInt(arguments(1)))

    End Sub

    ''' <summary>
    ''' Fills videofiles with full paths of the selected media, keyed by the path itself, so
    ''' Contains stops duplicates. ownerType 1 reads g_videoSelectedParams (fullpath &amp;
    ''' filename). ownerType 2 reads entries of g_ezfpVideoObject whose selected flag is set. Other
    ''' values leave the collection untouched.
    ''' </summary>
    Public Sub initSelectedVideos(ByVal ownerType As Integer, ByRef videofiles As Collection)
        Select Case ownerType
            Case 1

                For Each _videoSelectedParams As videoSelectedParams In g_videoSelectedParams.Values
                    ' A single .mp3 in the selection shows a message and empties the whole
                    ' collection, so callers can treat Count = 0 as "nothing to process".
                    If Path.GetExtension(_videoSelectedParams.filename) = ".mp3" Then
                        frmEZFPMessageBox.showEZFPMsgBox("Invalid video files selected")
                        videofiles.Clear()
                        Exit Sub
                    Else
                        If Not videofiles.Contains(_videoSelectedParams.fullpath & _videoSelectedParams.filename) Then
                            videofiles.Add(_videoSelectedParams.fullpath & _videoSelectedParams.filename, _videoSelectedParams.fullpath & _videoSelectedParams.filename)
                        End If

                    End If

                Next
            Case 2

                For x As Integer = 0 To g_ezfpVideoObject.Count - 1
                    Dim thiskey As Integer = g_ezfpVideoObject.Keys(x)
                    If g_ezfpVideoObject(thiskey).selected Then
                        ' Clips abort the same way as .mp3 files: the collection is emptied and
                        ' the method returns before any later entry is checked.
                        If g_ezfpVideoObject(thiskey).isclip Then
                            frmEZFPMessageBox.showEZFPMsgBox("Video clips must be converted to standalone videos before they can be processed")
                            videofiles.Clear()
                            Exit Sub
                        ElseIf Path.GetExtension(g_ezfpVideoObject(thiskey).videoname) = ".mp3" Then
                            frmEZFPMessageBox.showEZFPMsgBox("Invalid video files selected")
                            videofiles.Clear()
                            Exit Sub
                        Else
                            If Not videofiles.Contains(g_ezfpVideoObject(thiskey).videoname) Then
                                videofiles.Add(g_ezfpVideoObject(thiskey).videoname, g_ezfpVideoObject(thiskey).videoname)
                            End If

                        End If
                    End If
                Next

        End Select

    End Sub
    ''' <summary>
    ''' Writes one "file '&lt;path&gt;'" line per video to combine_videos.txt in the local temp
    ''' folder, then opens the create-video popup. Each single quote in a path is written as '\'' so
    ''' it stays inside the quoted name. The list file is deleted first so each call starts a new
    ''' list.
    ''' </summary>
    Public Sub CombineVideosIntoNewVideo(ByVal videofiles As Collection, Optional ByVal isAutoRun As Boolean = False,
                                         Optional ByVal totalVideoLength As Integer = 0, Optional ByVal outputfile As String = "")
        Dim thisone As String = ""
        'combine videos

        KillFiles(LocalAppDataTempFolder & "\combine_videos.txt")

        ' In interactive mode, the clip creator is reset and fed each video with its database
        ' length. In auto-run mode the caller's totalVideoLength is used unchanged.
        If Not isAutoRun Then
            frmClipCreator.initCombineVideos()
        End If

        For Each thisone In videofiles
            Dim _length As Integer
            If Not isAutoRun Then
                ' A failed name, ID or length lookup is swallowed. The video is still written to
                ' the list but adds nothing to the clip creator queue or the total length.
                Try
                    Dim moviename As String
                    Dim filename As String
                    Dim movieid As String
                    moviename = splitFileAndPath(thisone, True)
                    filename = splitFileAndPath(thisone, False)
                    movieid = getMovieIDByName(moviename, filename)
                    _length = getMovieDataByID(movieid, "length")
                    frmClipCreator.addVideoClipToCombineQueue(thisone, _length)
                    totalVideoLength += _length
                Catch ex As Exception

                End Try
            End If
            QuickWriteFile(LocalAppDataTempFolder & "\combine_videos.txt", ("file '" & getNativePath(thisone).Replace("'", "'\''") & "' "), True, True)

        Next

        ' The list file exists only if at least one video was written, so an empty collection
        ' never opens the popup.
        If File.Exists(LocalAppDataTempFolder & "\combine_videos.txt") Then
            If outputfile.Length > 0 Then
                ' After the loop, thisone holds the last video's path. Its name without extension
                ' becomes the output name unless outputfile is given; for a.mp4 then b.mp4 the
                ' name is "b".
                thisone = outputfile
            End If
            doShowCreateVideoFromClipPopup(Path.GetFileNameWithoutExtension(thisone), 0, 0, 0, 4, videofiles.Count, thisone, totalVideoLength, isAutoRun)
        End If
    End Sub
    ''' <summary>
    ''' cmd selects the menu action and data carries the tag or group name. ownerType comes from the
    ''' menu owner but is forced to 0 for the clip master category (PopupMenuBookmarks.Tag "0")
    ''' while clips are shown, and to 6 while a playlist is shown.
    ''' </summary>
    Public Sub addTagFromMenu_OnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim command As Integer = CInt(sender.cmd)
        Dim data As String = sender.data
        Dim keywords As New Dictionary(Of String, String) 'collection of https keywords
        Dim bClearAllTags As Boolean = False
        Dim bClearAllCast As Boolean = False
        Dim _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none
        Dim bAddToRecent As Boolean = True
        Dim ownerType As Integer = sender.Owner.ownerType
        If bShowingVideoClips Then
            If PopupMenuBookmarks.Tag = "0" Then ' clip master category
                ownerType = 0
            End If
        ElseIf bShowingPlaylist Then
            ownerType = 6
        End If

        Select Case command
            Case 1 'add tag
                keywords.Add(data, data)
            ' Commands 2 and 3 load every keyword of the named video or image tag group into the
            ' shared preset dictionary, then add each formatted value. Group searches are not
            ' recorded in the recent list.
            Case 2 'search using subcategory

                bAddToRecent = False
                g_moviePresetKeywords.Clear()
                loadAssignedKeywords(EZFP_VIDEO_TAG_GROUP & Trim(data), g_moviePresetKeywords, searchCrit, Nothing, 4)

                If g_moviePresetKeywords.Count > 0 Then
                    For Each _keyword As KeyValuePair(Of String, String) In g_moviePresetKeywords
                        Dim thisone As String = formatTag(_keyword.Value.ToString, False)
                        keywords.Add(thisone, thisone)
                    Next
                End If
            Case 3 'search using subcategory

                bAddToRecent = False
                g_picturePresetKeywords.Clear()
                loadAssignedKeywords(EZFP_IMAGE_TAG_GROUP & Trim(data), g_picturePresetKeywords, searchCrit, Nothing, 5)

                If g_picturePresetKeywords.Count > 0 Then
                    For Each _keyword As KeyValuePair(Of String, String) In g_picturePresetKeywords
                        Dim thisone As String = formatTag(_keyword.Value.ToString, False)
                        keywords.Add(thisone, thisone)
                    Next
                End If
            ' The question text depends on ownerType (0 and 6 share a text). Clearing only happens
            ' on Yes; an ownerType outside 0–6 asks with an empty question.
            Case 4 'clear all tags
                Dim qstring As String = ""

                Select Case ownerType
                    Case 0, 6
                        qstring = "Clear all tags for the selected videos?"
                    Case 1
                        qstring = "Clear all tags for the selected images?"
                    Case 2
                        qstring = "Clear all tags for this video?"
                    Case 3
                        qstring = "Clear all tags for the selected categories?"
                    Case 4
                        qstring = "Clear all tags for the selected folders?"
                    Case 5
                        qstring = "Clear all tags for the selected clips?"
                End Select
                If frmEZFPMessageBox.showEZFPMsgBox(qstring, vbQuestion, vbYesNo, "EazyFlixPix") = vbYes Then
                    bClearAllTags = True
                End If
            Case 5 'add new tag
                doAddNewTagToMedia(ownerType)
            Case 6 'preset category
                doMediaTagImport(1, Me, ownerType)
            Case 7 'settings
                ' Opens the info dialog that fits the current owner, then toggles the tag
                ' categories in frmMediaInfo whichever branch ran.
                Select Case ownerType
                    Case 0, 5, 6
                        If bShowingVideoClips Or bShowingPlaylist Then
                            doShowClipVideoInfoPopup()
                        Else
                            showMovieInfoDialog(currentMovie)
                        End If
                    Case 1 'pictures
                        handlePictureContextMenu(10)

                    Case 2 'music
                        If EZFPGlobalMovieName.Trim.Length > 0 Then
                            showMovieInfoDialog(EZFPGlobalMovieName)
                        End If
                    Case 3
                        doFolderCategoryMenuOption(1)
                    Case 4
                        doFolderCategoryMenuOption(1)
                End Select
                frmMediaInfo.toggleTagCategories()
            Case 8 'SEARCH OPTIONS
                Select Case mediaType
                    Case mediaTypes.movies
                        showSearchOptions(4, True)
                    Case mediaTypes.pictures
                        showSearchOptions(5, True)
                End Select
            Case 9 'Clear recent list
                doGlobalClearRecentTags()
            Case 10 'hide tagsearch images
                setConfigValueByParam("hidemenutagimages")
            Case 11 'show tagsearch images
                setConfigValueByParam("hidemenutagimages", "X")
            Case 12 'remove tag from video
                doRemoveTagFromMedia(ownerType)
            ' Copy adds no keywords, but the copy operation alone is enough to reach
            ' doUpdateMediaContentWithTags below.
            Case 13 'copy tags
                _ezfpFileOperation = ezfpFileOperations.copy
                bAddToRecent = False
            Case 14 'paste tags
                ' Paste does nothing when no tags have been copied. Otherwise it adds every
                ' clipboard pair and marks the operation as paste.
                If Not IsNothing(g_ClipboardTags) Then
                    For Each pair As KeyValuePair(Of String, String) In g_ClipboardTags
                        keywords.Add(pair.Key, pair.Value)
                    Next
                    _ezfpFileOperation = ezfpFileOperations.paste
                    bAddToRecent = False
                End If
            Case 15 'preset cast
                doMediaTagImport(2, Me, ownerType)
            Case 16 'add new cast
                doMediaTagImport(3, Me, ownerType)
            Case 17 'clear all cast
                Dim qstring As String = ""

                Select Case ownerType
                    Case 0, 6
                        qstring = "Clear all cast for the selected videos?"
                    Case 1
                        qstring = "Clear all cast for the selected images?"
                    Case 2
                        qstring = "Clear all cast for this video?"
                    Case 3
                        qstring = "Clear all cast for the selected categories?"
                    Case 4
                        qstring = "Clear all cast for the selected folders?"
                    Case 5
                        qstring = "Clear all cast for the selected clips?"
                End Select
                If frmEZFPMessageBox.showEZFPMsgBox(qstring, vbQuestion, vbYesNo, "EazyFlixPix") = vbYes Then
                    bClearAllCast = True
                End If
        End Select

        'what media is loaded here
        If keywords.Count > 0 Or bClearAllTags Or bClearAllCast Or _ezfpFileOperation = ezfpFileOperations.copy Or
            _ezfpFileOperation = ezfpFileOperations.paste Then
            ' Only reached when there is something to apply. Commands that do their own work
            ' (5–12, 15, 16) leave keywords empty and the flags unset, so they skip this call.
            doUpdateMediaContentWithTags(keywords, bClearAllTags, bAddToRecent, ownerType, False, _ezfpFileOperation, bClearAllCast)
        End If
    End Sub

    Public Sub doShowClipVideoInfoPopup()
        doShowPlaylistClipInfo(False)
    End Sub

    ''' <summary>
    ''' Splits the input on ";", trims each part, and drops empty parts and repeats; "red;
    ''' blue;;red" gives {red, blue}. Owner 5 becomes 6 while a playlist is shown, so the playlist's
    ''' videos are tagged in place rather than their clips.
    ''' </summary>
    Public Sub doAddNewTagToMedia(Optional ByVal ownerType As Integer = -1)
        Dim thisone As String = frmEZFPMessageBox.showEZFPInputBox("Separate multiple tags with a ; semi-colon", "Add new tag")
        thisone = thisone.Trim
        If thisone.Length > 0 Then
            Dim keywords As New Dictionary(Of String, String) 'collection of https keywords

            Dim taglist() As String = Split(thisone, ";")
            For Each currenttag As String In taglist
                currenttag = currenttag.Trim
                If currenttag.Length > 0 AndAlso Not keywords.ContainsKey(currenttag) Then
                    keywords.Add(currenttag, currenttag)
                End If
            Next

            If ownerType = 5 AndAlso bShowingPlaylist Then
                'if we're working with a playlist, show the videos inplace - not the clips for that video
                ownerType = 6
            End If

            doUpdateMediaContentWithTags(keywords, False, True, ownerType, False, ezfpFileOperations.none)

            'update the uncategorized library
            For ndx As Integer = 0 To keywords.Count - 1
                ' True is passed for every tag but the last, so with three tags the calls get
                ' True, True, False and only the final call is marked as the end of the batch.
                updateUncategorizedTags(keywords.Values(ndx), ndx <> keywords.Count - 1)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Parses the input like doAddNewTagToMedia, trimming and de-duplicating the parts, but passes
    ''' True for the removal argument so the tags are taken off the selected media.
    ''' </summary>
    Public Sub doRemoveTagFromMedia(Optional ByVal ownerType As Integer = -1)
        Dim thisone As String = frmEZFPMessageBox.showEZFPInputBox("Separate multiple tags with a ; semi-colon", "Remove tags")
        thisone = thisone.Trim
        If thisone.Length > 0 Then
            Dim keywords As New Dictionary(Of String, String) 'collection of https keywords

            Dim taglist() As String = Split(thisone, ";")
            For Each currenttag As String In taglist
                currenttag = currenttag.Trim
                If Not keywords.ContainsKey(currenttag) Then
                    keywords.Add(currenttag, currenttag)
                End If
            Next
            doUpdateMediaContentWithTags(keywords, False, True, ownerType, True, ezfpFileOperations.none)
        End If
    End Sub

    ''' <summary>
    ''' Loads the clip's current keywords (type 15, looked up by name and clipid). When clearing
    ''' tags or cast, the subset returned by parseCastOrTagsFromKeywords is kept before the list is
    ''' emptied. That subset is written back after the new keywords, so it survives the clear.
    ''' </summary>
    Private Sub doUpdateVideoClipWithTags(ByVal clipname As String, ByVal clipid As String, ByRef keywords As Dictionary(Of String, String), ByRef bClearAllTags As Boolean,
                                          Optional ByVal bAddToRecent As Boolean = True, Optional ByVal bRemoveTags As Boolean = False,
                                          Optional ByVal playlistid As Integer = -1, Optional ByVal _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none,
                                          Optional ByRef bClearAllCast As Boolean = False)
        Dim currentKeywords As New Dictionary(Of String, String)
        currentKeywords.Clear()
        loadAssignedKeywords(EZFP_CONTENT_CLIP & clipname, currentKeywords, , , 15, , , clipid)
        Dim oCastKeywords As Dictionary(Of String, String)

        If bClearAllTags Or bClearAllCast Then
            ' This must run before currentKeywords.Clear, because it reads from the dictionary
            ' that is emptied next.
            oCastKeywords = parseCastOrTagsFromKeywords(currentKeywords, bClearAllCast)
            currentKeywords.Clear()
        End If
        ' Copy puts the current keywords (already emptied if a clear was also requested) on the
        ' clipboard and returns without writing anything.
        If _ezfpFileOperation = ezfpFileOperations.copy Then
            doCopyMediaTagsToClipboard(currentKeywords)
            Exit Sub
        End If

        addToAssignedKeywords(currentKeywords, clipname, 15, , keywords, , , , , , , bAddToRecent, bRemoveTags, clipid, playlistid)
        If (bClearAllTags Or bClearAllCast) AndAlso Not IsNothing(oCastKeywords) Then
            addToAssignedKeywords(currentKeywords, clipname, 15, , oCastKeywords, , True, False, False, True, False, True, False, clipid, playlistid)
        End If

    End Sub

    ''' <summary>
    ''' Does the same steps as doUpdateVideoClipWithTags for a whole video: keywords are loaded by
    ''' video name with searchCrit as type 2. The kept subset is re-added after a clear, and a copy
    ''' returns before any write.
    ''' </summary>
    Private Sub doUpdateVideoWithTags(ByVal videoname As String, ByRef keywords As Dictionary(Of String, String), ByRef bClearAllTags As Boolean,
                                      Optional ByVal bAddToRecent As Boolean = True, Optional ByVal bRemoveTags As Boolean = False,
                                      Optional ByVal _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none,
                                      Optional ByRef bClearAllCast As Boolean = False)
        Dim currentKeywords As New Dictionary(Of String, String)
        Dim oCastKeywords As Dictionary(Of String, String)
        currentKeywords.Clear()
        loadAssignedKeywords(videoname, currentKeywords, searchCrit, , 2)

        If bClearAllTags Or bClearAllCast Then
            oCastKeywords = parseCastOrTagsFromKeywords(currentKeywords, bClearAllCast)
            currentKeywords.Clear()
        End If
        If _ezfpFileOperation = ezfpFileOperations.copy Then
            doCopyMediaTagsToClipboard(currentKeywords)
            Exit Sub
        End If

        addToAssignedKeywords(currentKeywords, videoname, 2, , keywords, , , , , , , bAddToRecent, bRemoveTags)
        If (bClearAllTags Or bClearAllCast) AndAlso Not IsNothing(oCastKeywords) Then
            addToAssignedKeywords(currentKeywords, videoname, 2, , oCastKeywords, , True, False, False, True, False, True, False)
        End If
    End Sub

End Class
