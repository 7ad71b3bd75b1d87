' Applies a set of keywords to the media selected in the main form, or copies the existing tags of
' that selection into g_ClipboardTags, for both movies and pictures. doUpdateMediaContentWithTags
' is the entry point. It works out the status text and owner type, then walks the selected
' categories, folders, clips, playlist entries or files, handing each target to
' doUpdateCategoryWithTags, doUpdateFolderWithTags, doUpdateVideoWithTags,
' doUpdateVideoClipWithTags or an inline picture path. Each target's existing keywords are loaded
' with loadAssignedKeywords and written back, merged with the requested ones, through
' addToAssignedKeywords. doUpdateGlobalStatus advances a shared counter and progress display per
' item, lowering g_bypassStatusUpdate only around its own status write, and the entry point resets
' that flag and clears the display when the walk ends.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing

Partial Public Class frmMain
    Inherits EZFPExtendedForm


#Region "Update Media Type Keywords"

#End Region

    ''' <summary>
    ''' Updates one category's tags. The existing keywords are loaded into keywordsResults first, so
    ''' addToAssignedKeywords receives both the current set and the requested keywords; for a copy
    ''' the loaded set is stored instead and nothing is written. Branching is on the form's
    ''' mediaType, while _mediaTypes tells the loader and writer which kind of category record to
    ''' use.
    ''' </summary>
    Private Sub doUpdateCategoryWithTags(ByVal category As String,
                                         ByRef keywords As Dictionary(Of String, String),
                                         ByRef _mediaTypes As mediaTypes,
                                         ByRef bClearAllTags As Boolean,
                                         Optional bAddToRecent As Boolean = True,
                                         Optional bRemoveTags As Boolean = False,
                                         Optional _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none,
                                         Optional ByRef bClearAllCast As Boolean = False)

        Dim keywordsResults As New Dictionary(Of String, String)
        keywordsResults.Clear()
        Dim castResults As Dictionary(Of String, String)

        Select Case mediaType
            Case mediaTypes.movies
                ' For movies the current keywords are loaded even when clearing, because the clear
                ' path needs them to build castResults before the list is emptied.
                loadAssignedKeywords(category, keywordsResults, searchCrit, Nothing, _mediaTypes, False, True, "", False)

                ' When clearing tags or cast, keywordsResults is emptied after the split so the
                ' main write below starts from nothing. The dictionary returned by
                ' parseCastOrTagsFromKeywords is kept and written back in the second
                ' addToAssignedKeywords call.
                If bClearAllTags = True Or bClearAllCast = True Then
                    castResults = parseCastOrTagsFromKeywords(keywordsResults, bClearAllCast)
                    keywordsResults.Clear()
                End If

            Case mediaTypes.pictures
                ' Pictures skip loading when clearing, so keywordsResults stays empty and the
                ' write below carries none of the old tags forward.
                If bClearAllTags = False Then
                    loadAssignedKeywords(category, keywordsResults, searchCrit, Nothing, _mediaTypes, False, True, "", False)
                End If
        End Select

        ' A copy ends here. The loaded keywords go to g_ClipboardTags and the category itself is
        ' left unchanged.
        If _ezfpFileOperation = ezfpFileOperations.copy Then
            doCopyMediaTagsToClipboard( _
                keywordsResults)
            Exit Sub
        End If

        ' Main write: the loaded keywords in keywordsResults plus the requested keywords, with
        ' bAddToRecent and bRemoveTags passed through; the other flags and the two -1 values are
        ' fixed.
        addToAssignedKeywords(keywordsResults,
                                          category,
                                          _mediaTypes,
                                          False, keywords, Nothing,
                                          True, True, True, True, False,
                                          bAddToRecent, bRemoveTags, -1, -1, False)

        ' Second write for movies being cleared. castResults is applied on top of the now empty
        ' keywordsResults with a different set of flags, bAddToRecent True and bRemoveTags False.
        ' castResults is assigned only in the movies branch above, hence the Nothing check.
        Select Case mediaType
            Case mediaTypes.movies
                If bClearAllTags = True Or bClearAllCast = True Then
                    If Not IsNothing(castResults) Then
                        addToAssignedKeywords(keywordsResults,
                                          category,
                                          _mediaTypes,
                                          False, castResults, Nothing,
                                          True, False, False, True, False, True, False, -1, -1, False)
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs the same load, copy and write sequence as doUpdateCategoryWithTags on a folder key that
    ''' the caller builds with EZFP_CONTENT_FOLDER or EZFP_CONTENT_MULTIPLEFOLDERS in front of the
    ''' stored path; _mediaTypes selects the single- or multi-folder record type.
    ''' </summary>
    Private Sub doUpdateFolderWithTags(ByVal folder As String,
                                         ByRef keywords As Dictionary(Of String, String),
                                         ByRef _mediaTypes As mediaTypes,
                                         ByRef bClearAllTags As Boolean,
                                         Optional bAddToRecent As Boolean = True,
                                         Optional bRemoveTags As Boolean = False,
                                         Optional _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none,
                                         Optional ByRef bClearAllCast As Boolean = False)

        Dim keywordsResults As New Dictionary(Of String, String)
        keywordsResults.Clear()
        Dim castResults As Dictionary(Of String, String)

        Select Case mediaType
            Case mediaTypes.movies
                loadAssignedKeywords(folder, keywordsResults, searchCrit, Nothing, _mediaTypes, False, True, "", False)
                ' Clearing movie folders takes the same split-then-empty path as categories, so
                ' castResults survives into the second write below.
                If bClearAllTags = True Or bClearAllCast = True Then
                    castResults = parseCastOrTagsFromKeywords(keywordsResults, bClearAllCast)
                    keywordsResults.Clear()
                End If

            Case mediaTypes.pictures
                If bClearAllTags = False Then
                    loadAssignedKeywords(folder, keywordsResults, searchCrit, Nothing, _mediaTypes, False, True, "", False)
                End If
        End Select

        ' A copy stops before any write, leaving the folder's tags unchanged.
        If _ezfpFileOperation = ezfpFileOperations.copy Then
            doCopyMediaTagsToClipboard( _
                keywordsResults)
            Exit Sub
        End If

        addToAssignedKeywords(keywordsResults,
                                      folder,
                                      _mediaTypes,
                                      False, keywords, Nothing,
                                      True, True, True, True, False,
                                      bAddToRecent, bRemoveTags, -1, -1, False)


        Select Case mediaType
            Case mediaTypes.movies
                If bClearAllTags = True Or bClearAllCast = True Then
                    If Not IsNothing(castResults) Then
                        addToAssignedKeywords(keywordsResults,
                                              folder,
                                              _mediaTypes,
                                              False, castResults, Nothing,
                                              True, False, False, True, False, True, False, -1, -1, False)
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only assigns the dictionary to g_ClipboardTags and does not use the system clipboard. Each
    ''' call replaces what was stored before, so only the most recent call's tags remain there.
    ''' </summary>
    Private Sub doCopyMediaTagsToClipboard(ByVal _tags As Dictionary(Of String, String))
        g_ClipboardTags = _tags
    End Sub

    ''' <summary>
    ''' Entry point for tagging, untagging, clearing and copying the current selection. ownerType
    ''' picks which selection is walked, and -1 means it is derived from the form state below. Each
    ''' handled item advances nowCount through doUpdateGlobalStatus. Each loop stops early when
    ''' ChvFltIBwmf4tPWU5mP5vl107 is True after an item, or after the first item when copying.
    ''' </summary>
    Private Sub doUpdateMediaContentWithTags(ByRef keywords As Dictionary(Of String, String),
                                             Optional bClearAllTags As Boolean = False,
                                             Optional bAddToRecent As Boolean = True,
                                             Optional ownerType As Int32 = -1,
                                             Optional ByVal bRemoveTags As Boolean = False,
                                             Optional ByVal _ezfpFileOperation As ezfpFileOperations = ezfpFileOperations.none,
                                             Optional ByVal bClearAllCast As Boolean = False)

        Dim statusMsg As String = ""
        ' bAddTags is only passed on to doShowEZFPInformationMsg and ends True only for a plain
        ' add. Example: bClearAllTags False, bClearAllCast False and bRemoveTags True give True at
        ' first, then False at the second step.
        Dim bAddTags As Boolean = Not bClearAllTags
        Dim totCount As Integer = 0
        Dim nowCount As Integer = 0

        If bClearAllCast = True Then
            bAddTags = False
        End If

        If bAddTags = True Then
            bAddTags = Not bRemoveTags
        End If

        Select Case _ezfpFileOperation
            ' A copy overrides the caller's flags. These parameters are ByVal, so the changes stay
            ' local and are what every per-target call receives: a copy is reported as an add and
            ' passes bAddToRecent False and bRemoveTags False down.
            Case ezfpFileOperations.copy
                displayStatus("Copying tags", False, -1, False)
                g_bypassStatusUpdate = True
                statusMsg = "Tags copied"
                bAddTags = True
                bRemoveTags = False
                bAddToRecent = False

            Case Else
                displayStatus("Updating tags", False, -1, False)
                ' g_bypassStatusUpdate stays True for the whole walk except inside
                ' doUpdateGlobalStatus, and is reset once the walk ends.
                g_bypassStatusUpdate = True
                If bClearAllTags = True Then
                    statusMsg = "Tags cleared"
                Else
                    If bClearAllCast = True Then
                        statusMsg = "Cast cleared"
                    Else
                        ' For an add or remove, the status text lists the requested values. One
                        ' keyword gives its value alone, {"k1":"Beach","k2":"Sunset"} gives
                        ' "Beach; Sunset", and an empty dictionary leaves the text empty.
                        If keywords.Count = 1 Then
                            statusMsg = keywords.Values(0)
                        Else
                            For Each _value As String In keywords.Values
                                If statusMsg.Length > 0 Then
                                    statusMsg &= "; "
                                End If
                                statusMsg &= _value
                            Next
                        End If
                    End If
                End If
        End Select


        ' With no explicit owner type, a movie view showing a playlist or video clips is sent to
        ' those branches. Otherwise -1 falls through to Case Else, which tags the individually
        ' selected files.
        If ownerType = -1 And mediaType = mediaTypes.movies Then
            If bShowingPlaylist = True Then
                ownerType = ezfpObjectType.playlist
            ElseIf bShowingVideoClips = True Then
                ownerType = ezfpObjectType.videoclips
            End If
        End If

        Select Case ownerType
            ' Single-movie case: acts only on EZFPGlobalMovieName and only when it is not blank.
            ' It reports statusMsg through the embedded player message rather than
            ' doShowEZFPInformationMsg, and makes no progress updates.
            Case ezfpObjectType.Movies
                If Not EZFPGlobalMovieName.Trim.Length = 0 Then
                    doUpdateVideoWithTags(EZFPGlobalMovieName, keywords, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)

                    frmEmbeddedWMP.doShowWMPMessage(statusMsg, -1, False)
                End If

            Case ezfpObjectType.VideoCategory
                Select Case mediaType
                    Case mediaTypes.movies
                        totCount = g_selectedVideoCategories.Count
                        ' Each selected category is matched by key against the cached category
                        ' list, and the match position plus one is the identifier passed to
                        ' doShowEZFPInformationMsg. A selected category that is missing from the
                        ' cache still advances the progress count but is not updated.
                        For Each cat As Object In g_selectedVideoCategories
                            doUpdateGlobalStatus(nowCount, totCount)
                            For idx As Integer = 0 To gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count - 1
                                If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Keys(idx) = cat Then
                                    doUpdateCategoryWithTags(EZFP_CONTENT_CATEGORY & cat, keywords, mediaTypes.videocategory, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                                    ' The same two checks appear in both loops, so
                                    ' ChvFltIBwmf4tPWU5mP5vl107 or a copy ends the whole walk, not
                                    ' just the scan of the cache. A copy therefore captures only
                                    ' the first matching category's tags.
                                    If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If

                                    doShowEZFPInformationMsg(statusMsg, 0, True, idx + 1, bAddTags, bRemoveTags)
                                    If _ezfpFileOperation = ezfpFileOperations.copy Then
                                        Exit For
                                    End If
                                End If
                            Next
                            If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                            If _ezfpFileOperation = ezfpFileOperations.copy Then : Exit For : End If
                        Next
                    ' Pictures match against the image category cache in the same way and use
                    ' mediaTypes.category. They pass 1 instead of 0 as the second argument to
                    ' doShowEZFPInformationMsg, as every picture branch here does.
                    Case mediaTypes.pictures
                        totCount = g_selectedImageCategories.Count
                        For Each cat As Object In g_selectedImageCategories
                            doUpdateGlobalStatus(nowCount, totCount)
                            For idx As Integer = 0 To gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count - 1
                                If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(idx) = cat Then
                                    doUpdateCategoryWithTags(EZFP_CONTENT_CATEGORY & cat, keywords, mediaTypes.category, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                                    If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                                    doShowEZFPInformationMsg(statusMsg, 1, True, idx + 1, bAddTags, bRemoveTags)
                                    If _ezfpFileOperation = ezfpFileOperations.copy Then
                                        Exit For
                                    End If
                                End If
                            Next
                            If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                            If _ezfpFileOperation = ezfpFileOperations.copy Then : Exit For : End If
                        Next
                End Select

            Case ezfpObjectType.VideoFolder
                Select Case mediaType
                    Case mediaTypes.movies
                        totCount = g_selectedVideoFolders.Count
                        For Each _folder In g_selectedVideoFolders
                            Dim folder As String
                            Dim bMultiPath As Boolean
                            Dim fldDesc As String
                            Dim bCategoryFolder As Boolean
                            Dim cat As String
                            Dim fldList As String

                            doUpdateGlobalStatus(nowCount, totCount)

                            folder = _folder.ToString
                            ' Selected entries containing the EZFP_CATEGORY marker are categories
                            ' listed among the folders. The marker is removed and
                            ' EZFP_CONTENT_CATEGORY is prefixed, and the message id is the
                            ' stripped name with "_td" appended.
                            If folder.Contains(EZFP_CATEGORY) Then
                                cat = EZFP_CONTENT_CATEGORY & folder.Replace(EZFP_CATEGORY, "")
                                doUpdateCategoryWithTags(cat, keywords, mediaTypes.videocategory, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                                If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If

                                doShowEZFPInformationMsg(statusMsg, 0, True, stripCharacters(folder.Replace(EZFP_CATEGORY, "")) & "_td", bAddTags, bRemoveTags)
                                If _ezfpFileOperation = ezfpFileOperations.copy Then
                                    Exit For
                                End If
                            Else
                                ' These locals are reset on each pass. cat and fldDesc are read
                                ' after determineFolderParams runs: fldDesc as the key into
                                ' g_vidFolderCount and cat as the message id.
                                bCategoryFolder = False
                                cat = ""
                                fldDesc = ""
                                fldList = ""

                                folder = stripFolderDescriptors(folder)
                                determineFolderParams(folder, bCategoryFolder, cat, fldDesc)

                                ' A folder whose descriptor is not in g_vidFolderCount is skipped
                                ' with no update or message, though it still advanced the progress
                                ' count. The stored path replaces the selected text, and
                                ' isMultiFolder decides both the key prefix and the record type; a
                                ' multi-folder entry, for example, becomes
                                ' EZFP_CONTENT_MULTIPLEFOLDERS plus path with
                                ' mediaTypes.videomultifolder.
                                If g_vidFolderCount.ContainsKey(fldDesc) Then
                                    folder = g_vidFolderCount(fldDesc).path
                                    bMultiPath = g_vidFolderCount(fldDesc).isMultiFolder

                                    If bMultiPath = True Then
                                        fldList = EZFP_CONTENT_MULTIPLEFOLDERS & folder
                                    Else
                                        fldList = EZFP_CONTENT_FOLDER & folder
                                    End If

                                    doUpdateFolderWithTags(fldList, keywords, If(bMultiPath = True, mediaTypes.videomultifolder, mediaTypes.videofolder), bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                                    If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                                    doShowEZFPInformationMsg(statusMsg, 0, True, cat, bAddTags, bRemoveTags)
                                    If _ezfpFileOperation = ezfpFileOperations.copy Then
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    ' Image folders follow the same two paths against g_imgFolderCount with the
                    ' picture record types. They pass False for bClearAllCast, since cast handling
                    ' in the callees here exists only for movies.
                    Case mediaTypes.pictures
                        totCount = g_selectedImageFolders.Count
                        For Each _folder In g_selectedImageFolders
                            Dim folder As String
                            Dim bMultiPath As Boolean
                            Dim fldDesc As String
                            Dim bCategoryFolder As Boolean
                            Dim cat As String
                            Dim fldList As String

                            doUpdateGlobalStatus(nowCount, totCount)

                            folder = _folder.ToString
                            If folder.Contains(EZFP_CATEGORY) Then
                                cat = EZFP_CONTENT_CATEGORY & folder.Replace(EZFP_CATEGORY, "")
                                doUpdateCategoryWithTags(cat, keywords, mediaTypes.category, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, False)
                                If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                                doShowEZFPInformationMsg(statusMsg, 1, True, stripCharacters(folder.Replace(EZFP_CATEGORY, "")) & "_td", bAddTags, bRemoveTags)
                                If _ezfpFileOperation = ezfpFileOperations.copy Then
                                    Exit For
                                End If
                            Else
                                bCategoryFolder = False
                                cat = ""
                                fldDesc = ""
                                fldList = ""
                                folder = stripFolderDescriptors(folder)
                                determineFolderParams(folder, bCategoryFolder, cat, fldDesc)
                                If g_imgFolderCount.ContainsKey(fldDesc) Then
                                    folder = g_imgFolderCount(fldDesc).path
                                    bMultiPath = g_imgFolderCount(fldDesc).isMultiFolder

                                    If bMultiPath = True Then
                                        fldList = EZFP_CONTENT_MULTIPLEFOLDERS & folder
                                    Else
                                        fldList = EZFP_CONTENT_FOLDER & folder
                                    End If

                                    doUpdateFolderWithTags(fldList, keywords, If(bMultiPath = True, mediaTypes.pictmultifolder, mediaTypes.pictfolder), bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, False)
                                    If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                                    doShowEZFPInformationMsg(statusMsg, 1, True, cat, bAddTags, bRemoveTags)
                                    If _ezfpFileOperation = ezfpFileOperations.copy Then
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                End Select

            Case ezfpObjectType.VideoClips
                Dim bAllClips As Boolean = False
                ' When no clip is selected and PopupMenuBookmarks.Tag is 0,
                ' getTotalClipsSelectedCount sets bAllClips and every clip in g_ezfpVideoObject is
                ' tagged. With no selection and any other Tag value, nothing is processed.
                totCount = getTotalClipsSelectedCount(bAllClips)
                For idx As Integer = 0 To g_ezfpVideoObject.Count - 1
                    If g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).selected = True Or bAllClips = True Then
                        doUpdateGlobalStatus(nowCount, totCount)
                        ' A clip is identified by its name behind EZFP_CONTENT_CLIP plus its clip
                        ' id. -1 is passed here where the playlist branch passes the entry's key.
                        doUpdateVideoClipWithTags(EZFP_CONTENT_CLIP & g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).clipname, g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).clipid, keywords, bClearAllTags, bAddToRecent, bRemoveTags, -1, _ezfpFileOperation, bClearAllCast)
                        If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If

                        doShowEZFPInformationMsg(statusMsg, 0, True, g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).clipid, bAddTags, bRemoveTags)
                        If _ezfpFileOperation = ezfpFileOperations.copy Then
                            Exit For
                        End If
                    End If
                Next

                Exit Select

            ' Playlist entries mix clips and whole videos. isclip routes each one to the clip or
            ' the video updater, and the entry's dictionary key identifies it in the message.
            Case ezfpObjectType.Playlist
                Dim bAllClips As Boolean = False
                totCount = getTotalClipsSelectedCount(bAllClips)
                For idx As Integer = 0 To g_ezfpVideoObject.Count - 1
                    If g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).selected = True Or bAllClips = True Then
                        doUpdateGlobalStatus(nowCount, totCount)

                        If g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).isclip = True Then
                            doUpdateVideoClipWithTags(EZFP_CONTENT_CLIP & g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).clipname, g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).clipid, keywords, bClearAllTags, bAddToRecent, bRemoveTags, g_ezfpVideoObject.Keys(idx), _ezfpFileOperation, bClearAllCast)
                        Else
                            doUpdateVideoWithTags(g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).videoname, keywords, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                        End If
                        If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If

                        doShowEZFPInformationMsg(statusMsg, 0, True, g_ezfpVideoObject.Keys(idx), bAddTags, bRemoveTags)
                        If _ezfpFileOperation = ezfpFileOperations.copy Then
                            Exit For
                        End If
                    End If
                Next

            Case Else
                Select Case mediaType
                    Case mediaTypes.movies
                        totCount = g_videoSelectedParams.Count
                        ' Each selected movie's path is the stored folder and the file name joined
                        ' directly, with no separator added.
                        For idx As Integer = 0 To g_videoSelectedParams.Count - 1
                            doUpdateGlobalStatus(nowCount, totCount)

                            Dim row As videoSelectedParams
                            row = g_videoSelectedParams(g_videoSelectedParams.Keys(idx))

                            Dim fullpath As String
                            fullpath = row.fullpath & row.filename
                            doUpdateVideoWithTags(fullpath, keywords, bClearAllTags, bAddToRecent, bRemoveTags, _ezfpFileOperation, bClearAllCast)
                            If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If

                            doShowEZFPInformationMsg(statusMsg, 0, True, row.ID, bAddTags, bRemoveTags)
                            If _ezfpFileOperation = ezfpFileOperations.copy Then
                                Exit For
                            End If
                        Next

                    ' Pictures have no separate updater here, so the per-file load, copy and write
                    ' sequence is done inline. It matches the pictures branch of
                    ' doUpdateCategoryWithTags, using mediaTypes.pictures.
                    Case mediaTypes.pictures
                        Dim keywordsResults As New Dictionary(Of String, String)
                        ' FindAll is evaluated once for the total and again for the loop.
                        totCount = tblPictures.FindAll(Function(t) t.selected = True).Count
                        For Each pict In tblPictures.FindAll(Function(t) t.selected = True)
                            doUpdateGlobalStatus(nowCount, totCount)

                            Dim fullpath As String
                            fullpath = pict.fullpath & pict.filename

                            ' One dictionary is reused across files, so it is cleared before each
                            ' load; without that, one file's existing tags would be written onto
                            ' the next.
                            keywordsResults.Clear()
                            If bClearAllTags = False Then
                                loadAssignedKeywords(fullpath, keywordsResults, searchCrit, Nothing, mediaTypes.pictures, False, True, "", False)
                            End If

                            If _ezfpFileOperation = ezfpFileOperations.copy Then
                                doCopyMediaTagsToClipboard( _
                                    keywordsResults)
                            Else
                                addToAssignedKeywords(keywordsResults,
                                              fullpath,
                                              mediaTypes.pictures,
                                              False, keywords, Nothing,
                                                      True, True, True, True, False,
                                                      bAddToRecent, bRemoveTags, -1, -1, False)
                            End If

                            If ChvFltIBwmf4tPWU5mP5vl107 = True Then : Exit For : End If
                            doShowEZFPInformationMsg(statusMsg, 1, True, pict.ID, bAddTags, bRemoveTags)
                            If _ezfpFileOperation = ezfpFileOperations.copy Then
                                Exit For
                            End If
                        Next

                End Select

        End Select


        ' Resets the status flag and clears both the status line and the taskbar progress after
        ' the walk, including when an early exit cut it short.
        g_bypassStatusUpdate = False
        displayStatus("", False, -1, False)
        doUpdateMyTaskbarProgress(False, 0, 0, "")

    End Sub

    ''' <summary>
    ''' Counts the selected entries in g_ezfpVideoObject. allClips is only ever set to True here, so
    ''' the caller starts it at False. Any exception is swallowed and the count reached so far is
    ''' returned.
    ''' </summary>
    Private Function getTotalClipsSelectedCount(ByRef allClips As Boolean) As Integer
        Dim retvalue As Integer = 0

        Try
            For idx As Integer = 0 To g_ezfpVideoObject.Count - 1
                If g_ezfpVideoObject(g_ezfpVideoObject.Keys(idx)).selected = True Then
                    retvalue += 1
                End If
            Next

            ' No selection with PopupMenuBookmarks.Tag at 0 means all clips. For example, 5
            ' entries with none selected returns 5 with allClips True; with any other Tag it
            ' returns 0.
            If retvalue = 0 Then
                If PopupMenuBookmarks.Tag = 0 Then
                    allClips = True
                    retvalue = g_ezfpVideoObject.Count
                End If
            End If
        Catch ex As Exception

        End Try

        Return retvalue

    End Function

    ''' <summary>
    ''' Advances the shared item counter and shows "Updating n of total..." with a percentage in
    ''' both the status line and the taskbar progress.
    ''' </summary>
    Private Sub doUpdateGlobalStatus(ByRef cnt As Integer, ByVal tot As Integer)
        Dim _percent As Integer
        Dim _statusMsg As String

        Try
            ' The flag is lowered only for the duration of this update and raised again
            ' afterwards, so the rest of the walk keeps it raised.
            g_bypassStatusUpdate = False
            ' cnt is ByRef, so the caller's nowCount advances here, and the first call shows 1,
            ' not 0.
            cnt += 1
            ' "/" divides as Double and the assignment rounds to Integer: 1 of 3 gives 33.33 then
            ' 33, 2 of 3 gives 66.67 then 67, and 3 of 3 gives 100. A tot of 0 makes the
            ' conversion throw, and the Catch skips both displays.
            _percent = (cnt / tot) * 100
            _statusMsg = "Updating " & cnt & " of " & tot & "..."

            displayStatus(_statusMsg, False, _percent, False)
            doUpdateMyTaskbarProgress(True, _percent, 100, _statusMsg)

            g_bypassStatusUpdate = True
        Catch ex As Exception

        End Try

    End Sub

End Class
