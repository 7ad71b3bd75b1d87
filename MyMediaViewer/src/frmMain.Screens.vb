' Decides whether the player overlay shows over the embedded player, sends grid double-clicks to
' the movie or picture viewer, and turns stored folder paths into short display names. Both folder
' display functions use getDisplayNameFromRootFolders to remove a matching root folder from the
' path. In favorite or quick access modes they first call the root-folder loaders, so the root
' lists they read are filled. getFolderNameByPosition instead reads the stored folder lists by
' index and keeps only the last path segment.
Partial Public Class frmMain

    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Does nothing until initial loading has finished. After that it works out whether the overlay
    ''' should be visible, starts or ends the overlay process to match, and stores the result in
    ''' g_ezfpShowOverlayMessage. notick is passed unchanged to doStartOverlayProcess.
    ''' </summary>
    Public Sub checkEZFPMessageOverlay(Optional notick As Boolean = False)
        Dim bResult As Boolean = True

        If bLoadInitComplete Then
            Dim show As Boolean = True
            If My.Forms.frmEmbeddedWMP.Visible Then
                ' When the player is docked, the overlay stays only while focus is on the overlay,
                ' the embedded player or this form.
                If My.Forms.frmEmbeddedWMP.myezfpMediaDockState = frmEmbeddedWMP.ezfpMediaDockState.docked Then
                    'not if embedded wmp is not in focus
                    Select Case ezfpFocusedWindow
                        Case My.Forms.frmEZFPPlayerOverlay.Handle, My.Forms.frmEmbeddedWMP.Handle, Me.Handle
                            'do nothing
                        Case Else
                            show = False
                    End Select
                End If
                ' Any one of these conditions hides the overlay, so their order does not change
                ' the result.
                If EZFPGlobalMovieName = "" Or My.Forms.frmEmbeddedWMP.panelOptions.Visible Then show = False
                If My.Forms.frmEmbeddedWMP.pnlTransformControls.Visible AndAlso GetOSVersion() >= 4 Then show = False
                If My.Forms.frmEZFPPlayerOverlay.hideme Then show = False
                If (show) Then
                    If show = bResult Then
                        My.Forms.frmEZFPPlayerOverlay.doStartOverlayProcess(notick)
                    Else
                        'do nothing
                    End If
                Else
                    My.Forms.frmEZFPPlayerOverlay.doEndOverlayProcess()
                End If
            Else
                ' When the embedded player is hidden the flag is cleared, but doEndOverlayProcess
                ' is not called.
                show = False
            End If
            g_ezfpShowOverlayMessage = show
        End If
    End Sub
    Sub doGridDoubleClickEvent()
        Select Case mediaType
            Case mediaTypes.movies
                ' Acts only when exactly one video is selected; with none or several, a
                ' double-click does nothing.
                If g_videoSelectedParams.Count = 1 Then
                    doClickMovieThumbnail(1, g_videoSelectedParams.Values.ElementAtOrDefault(0).idx)
                End If
            Case mediaTypes.pictures
                ' -1 means no picture is selected.
                If currentPictureID > -1 Then
                    showMaxPicture(currentPictureID, False)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Each root is tested against the original path, not the running result, so when several roots
    ''' match, the last one in the list wins. Matching ignores case and may find the root anywhere
    ''' in the path. For example, path "D:\Media\Films\X" with root "D:\Media" gives "\Films\X". A
    ''' path that matches no root is returned unchanged.
    ''' </summary>
    Private Function getDisplayNameFromRootFolders(ByRef lst As List(Of String), path As String) As String
        Dim tmp As String = path
        For Each root As String In lst
            If path.IndexOf(root, 0, StringComparison.InvariantCultureIgnoreCase) >= 0 Then
                Dim newpath = ReplaceCaseInsensitive(path, root, "")
                If newpath <> "" Then
                    tmp = newpath
                End If
            End If
        Next
        Return tmp
    End Function
    ''' <summary>
    ''' Returns the display name of a video folder path, built from its root folders unless full paths are shown.
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="isrootfolder"></param>
    ''' <param name="returnFullName">If true, the name is always built from the root folders and gets no root folder marker.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getVideoFolderDisplayNameByPath(path As String, isrootfolder As Boolean, Optional returnFullName As Boolean = False) As String
        Dim orgpath As String = path
        If (Not My.Forms.frmSettings.chkVideoFullPath.Checked) Or returnFullName Then
            If currentvnavData.favoritefolders Then
                'root folders need to be read for this
                doGetRootVideoFoldersFromPath(path)
            End If
            path = getDisplayNameFromRootFolders(l_videoFolderInfo.totalRootFolders, path)
            ' If only backslashes or spaces are left, the original path is used instead. For
            ' example, the root "D:\Media\" itself reduces to "\".
            If path.Replace("\", "").Trim.Length = 0 Then
                path = orgpath
            End If
            path = getFolderFromPath(path)
        End If

        'remove slash from start and end only
        If path.StartsWith("\") Then
            path = path.Substring(1)
        End If
        If path.EndsWith("\") Then
            path = path.Substring(0, path.Length - 1)
        End If
        If Not returnFullName Then
            ' The marker is HTML, so this result is meant for HTML display; callers passing
            ' returnFullName get plain text.
            path &= IIf(isrootfolder, " <span title='root folder'>(r)</span>", "")
        End If
        Return path
    End Function

    ''' <summary>
    ''' Same steps as the video version, but uses the picture setting and lists, and also loads root
    ''' folders in quick access mode.
    ''' </summary>
    Private Function getImageFolderDisplayNameByPath(path As String, isrootfolder As Boolean, Optional returnFullName As Boolean = False) As String
        Dim orgpath As String = path
        If (Not My.Forms.frmSettings.chkPictureFullPath.Checked) Or returnFullName Then
            If currentinavData.favoritefolders Or currentinavData.quickaccess Then
                'root folders need to be read for this
                doGetRootImageFoldersFromPath(path)
            End If
            path = getDisplayNameFromRootFolders(l_pictureFolderInfo.totalRootFolders, path)
            If path.Replace("\", "").Trim.Length = 0 Then
                path = orgpath
            End If
            path = getFolderFromPath(path)
        End If

        'remove slash from start and end only
        If path.StartsWith("\") Then
            path = path.Substring(1)
        End If
        If path.EndsWith("\") Then
            path = path.Substring(0, path.Length - 1)
        End If
        If Not returnFullName Then
            path &= IIf(isrootfolder, " <span title='root folder'>(r)</span>", "")
        End If
        Return path
    End Function

    ''' <summary>
    ''' typ 0 selects the video list and any other value the picture list. Any exception, such as
    ''' pos being out of range, returns an empty string.
    ''' </summary>
    Private Function getFolderNameByPosition(pos As Int32, typ As Integer) As String
        Dim ret As String = ""
        Try
            Dim s As String = ""
            If typ = 0 Then
                s = l_videoFolderInfo.totalFolders(pos)
            Else
                s = l_pictureFolderInfo.totalFolders(pos)
            End If
            If Not s.EndsWith("\") Then s &= "\"
            ' The path is URL-unescaped first, then HTML-decoded, then the multi-folder and
            ' root-folder markers are removed.
            s = Net.WebUtility.HtmlDecode(Uri.UnescapeDataString(s))
            s = s.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")

            s = addSlash(s)

            ' After one trailing backslash is trimmed, only the last segment is kept, so "C:\A\B\"
            ' becomes "B".
            If s.EndsWith("\") Then
                s = s.Substring(0, s.Length - 1)
            End If
            If s.Contains("\") Then
                Dim parts() As String = Split(s, "\")
                s = parts(parts.Length - 1)
            End If
            ret = s
        Catch ex As Exception
        End Try
        Return ret
    End Function

End Class
