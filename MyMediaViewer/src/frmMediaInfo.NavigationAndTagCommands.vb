' Runs the media info form's commands. A global hotkey toggles edit mode in the details page,
' closing is turned into a fade-out hide unless the application is exiting, and the embedded pages
' are given this form as their script host. Navigation and rating branch on mediaType, either
' stepping through clips or a playlist, moving through the video grid, or cycling through
' pictures. Tag actions mostly forward to shared global routines, passing 1 as a context argument.
' Pictures are tagged singly when currentContentInfo is set, or otherwise across every selected
' record.
Imports System.Windows.Forms
Partial Public Class frmMediaInfo
    Inherits MyMediaViewer.EZFPManagedContainer

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H312 is the Windows WM_HOTKEY message. Only hotkey id 300 acts, and only while the app
        ' has focus and the cast editor is hidden; any error is swallowed so the message still
        ' reaches the base handler.
        If m.Msg = &H312 Then
            Dim wParam As IntPtr = m.WParam
            Try
                If doesMyAppHaveFocus(True) AndAlso wParam.ToString = CStr(300) AndAlso Not frmEditCast.Visible Then
                    execJSScript(wbMediaInfoMainDetails, "toggleEditMode();", False)
                End If
            Catch ex As Exception

            End Try
        End If
        ' Every message, hotkeys included, is passed on so default window handling is kept.
        MyBase.WndProc(m)
    End Sub

    Private Sub frmMediaInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The timer is stopped and the workers are asked to cancel before the media art is
        ' disposed.
        tmrTMDb.Enabled = False
        If bgwMediaArt.IsBusy Then bgwMediaArt.CancelAsync()
        If bgwCast.IsBusy Then bgwCast.CancelAsync()
        disposeMediaArt()
        ' Unless g_ApplicationExit is positive, the close is cancelled and the form only fades
        ' out, so the same instance is reused. Shortcuts and the edit hotkey are handed back to
        ' the main window.
        If g_ApplicationExit <= 0 Then
            e.Cancel = True
            frmTagImage.Visible = False
            doFadeOutForm(Me, False)
            g_bypassKeyboardShortcuts = False
            doSetMyEditHotKey(False, False)
            refreshVideoLightbox()
            frmMain.Focus()
        End If
    End Sub

    Private Sub frmMediaInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The generated pages call this form through window.external.
        For Each wb As WebBrowser In {wbMediaInfo, wbMediaDetails, wbTMDbImportControls, wbCast, wbTagCategories, wbMediaInfoMainDetails}
            ' This is also why the tag and navigation methods below are Public: page script
            ' reaches them on this object.
            wb.ObjectForScripting = Me
        Next
        ' The site labels show their site, or "choose website" over the dropdown part.
        For Each l As EZFP_Label In {lblShowTMDB, lblShowIMDB, lblShowIAFD, lblShowGoogle}
            AddHandler l.MouseMove, AddressOf HelperWebLabel_MouseMove
        Next
    End Sub

    Private Sub refreshVideoLightbox()
        ' Nothing is refreshed unless the main window is currently showing the lightbox.
        If frmMain.isShowingVideoLightBox Then
            With frmMain
                execJSScript(.WebBrowser1, "refreshOpenPanel();", False)
            End With
        End If
    End Sub

    Public Sub configureTags()
        doGlobalConfigureTags()
    End Sub

    Private Sub wbMediaInfo_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbMediaInfo.DocumentCompleted
        ' The flag is set before resizing so the resize sees the loaded document.
        bWebDocComplete = True
        doResizeMe()
    End Sub

    Public Sub updateimgStarRating(ByVal Index As Integer, Optional ByVal bypassupdateDB As Boolean = False)
        ' A nonzero trimmed length counts as True; an empty or blank value skips rating. Media
        ' types other than movies and pictures do nothing.
        If currentContentInfo.Trim.Length Then
            Select Case mediaType
                Case mediaTypes.movies
                    setVidRating(Index, currentContentInfo, False, False, False)
                Case mediaTypes.pictures
                    setPicRating(Index, currentContentInfo, False, False)
            End Select
        End If
    End Sub
    Public Sub doNavContent(ByVal direction As Integer)
        Select Case mediaType
            Case mediaTypes.movies
                navMovieInfo(direction)
            Case mediaTypes.pictures
                doPicNav(direction)
        End Select
    End Sub
    Public Sub navMovieInfo(ByVal i As Integer)
        ' The cursor is hidden here and shown again at the end; the swallowed exceptions ensure
        ' that restore is always reached.
        showCursor(0)
        Try
            If bShowingVideoClips Or bShowingPlaylist Then
                ' Only the sign of i matters here: i = 1 passes False and moves forward, while i =
                ' -1 (or 0) passes True.
                frmMain.playnextClip(False, IIf(i > 0, False, True), True)
                If bShowingMax = True Then frmMain.doShowVideoClipThumbnail()
                If Me.Visible Then
                    frmMain.doShowClipVideoInfoPopup()
                End If
            Else
                ' Grid navigation starts from the first selected entry and does not wrap. For
                ' example, idx 0 with i = -1 gives -1, which is ignored.
                Dim idx As Integer = g_videoSelectedParams.Values(0).idx + i
                If idx >= 0 And idx <= g_videoGridTotalItems - 1 Then
                    frmMain.doSelectMovie(idx, 2)
                End If
            End If
        Catch ex As Exception

        End Try
        showCursor(1)
    End Sub
    Public Sub doPicNav(ByVal i As Integer)
        Try
            If currentPicture <> "" Then
                ' The position wraps. From 0 with -1 it becomes totalPictureCount - 1, and from
                ' the last item with +1 it becomes 0.
                currentPictureRecordsetPosition += i
                If currentPictureRecordsetPosition < 0 Then currentPictureRecordsetPosition = totalPictureCount - 1
                If currentPictureRecordsetPosition >= totalPictureCount Then currentPictureRecordsetPosition = 0
                ' Selection is cleared before the dialog is reopened at the new position.
                frmMain.doUnselectAllPictures(False, False)
                frmMain.showPictureInfoDialog(currentPictureRecordsetPosition, -1, -1)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnNavNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNavNext.Click
        doNavContent(1)
    End Sub
    Private Sub btnNavPrevious_Click(sender As System.Object, e As System.EventArgs) Handles btnNavPrevious.Click
        doNavContent(-1)
    End Sub
    Private Sub picClearCast_Click(sender As System.Object, e As System.EventArgs) Handles picClearCast.Click
        doClearCast()
    End Sub
    Private Sub picClearCast_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picClearCast.Paint
        doPaintTagSettingsOptionButtons(e, picClearCast, My.Resources.clear_white_32)
    End Sub
    Public Sub doHideTagImage()
        doGlobalHideTagImage()
    End Sub
    Public Sub doClearCast()
        ' This shares one routine with doClearKeywords; the Boolean chooses clearing the cast
        ' instead of the keywords.
        doGlobalClearKeywords(1, True)
    End Sub
    Public Sub doClearKeywords()
        doGlobalClearKeywords(1, False)
    End Sub
    Public Sub doDeleteTag(ByVal i As Integer)
        doGlobalDeleteTag(i, 1)
    End Sub
    Public Sub doEditTagFromCategoriesWrapper(ByVal x As Integer, ByVal i As Integer)
        doEditTagFromCategories(x, i, 1)
    End Sub
    Public Sub doShowTagImage(ByVal d As Integer, ByVal itm As Integer, ByVal tpath As String)
        doGlobalShowTagImage(d, itm, tpath, Me)
    End Sub
    Public Sub doFilterTagCategory(ByVal f As String, ByVal catIdx As Integer)
        doGlobalFilterTagCategory(f, catIdx, 1)
    End Sub
    Public Sub doAddNewTagToMedia(ByVal tag As String)
        doGlobalAddNewTagToMedia(tag, 1)
    End Sub
    Public Sub flagKeyword(ByVal flag As Integer, ByVal id As Integer)
        doGlobalflagKeyword(flag, id)
    End Sub
    Public Sub doAddTagToMedia(ByVal d As Integer, ByVal itm As Integer)
        ' Anything that is not a movie uses the picture keyword set.
        Select Case mediaType
            Case mediaTypes.movies
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_movieInfoKeywords, 1)
            Case Else
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_pictureInfoKeywords, 1)
        End Select
    End Sub
    Public Sub doToggleKeyboardNav(ByVal i As Integer)
        ' 0 re-enables the context menu and text selection in the categories page. Any other value
        ' disables both before the global toggle.
        Select Case i
            Case 0
                wbTagCategories.IsWebBrowserContextMenuEnabled = True
                execJSScript(wbTagCategories, "$('body').enableSelection();", False)
            Case Else
                wbTagCategories.IsWebBrowserContextMenuEnabled = False
                execJSScript(wbTagCategories, "$('body').disableSelection();", False)
        End Select
        doGlobalToggleKeyboardNav(i)
    End Sub
    ''' <summary>
    ''' Stops the tag update of the selected pictures after the picture in progress, as
    ''' g_bFeatureLocked does for the selected videos in addTagsToMovie.
    ''' </summary>
    Private ReadOnly Property g_bCancelTagUpdate As Boolean
        Get
            Return g_bFeatureLocked
        End Get
    End Property
    Public Sub addTagsToPicture(ByVal keywords As Dictionary(Of String, String), Optional ByVal bAddToRecent As Boolean = True)
        ' A non-empty currentContentInfo means a single picture is open; otherwise every selected
        ' record in tblPictures is updated.
        If currentContentInfo <> "" Then
            addToAssignedKeywords(g_pictureInfoKeywords, currentContentInfo, 3, False, keywords, wbMediaInfo, True, False, True, False, False, bAddToRecent, False, -1, -1, False)
        Else
            'Update all selected pictures
            Dim save As String = Me.Text
            Dim selectedKeywords As New Dictionary(Of String, String)
            For Each objRecord In tblPictures.FindAll(Function(p) p.selected)
                Dim sFullPath As String = objRecord.fullpath & objRecord.filename
                ' The window title shows progress and is restored once the loop ends, including
                ' when it is cancelled.
                Me.Text = "Updating " & sFullPath & "..."
                ' The dictionary is cleared for each record so one picture's existing tags are not
                ' carried into the next.
                selectedKeywords.Clear()
                loadAssignedKeywords(sFullPath, selectedKeywords, searchCrit, wbMediaInfo, 3, False, True, "", False)
                addToAssignedKeywords(selectedKeywords, sFullPath, 3, False, keywords, wbMediaInfo, True, True, True, True, False, bAddToRecent, False, -1, -1, False)
                If g_bCancelTagUpdate Then Exit For
            Next
            'Reload current pic multi tag dialog
            addToAssignedKeywords(g_pictureInfoKeywords, "EZFPMULTI", 3, False, keywords, wbMediaInfo, True, True, True, False, False, bAddToRecent, False, -1, -1, False)
            Me.Text = save
        End If

    End Sub
End Class
