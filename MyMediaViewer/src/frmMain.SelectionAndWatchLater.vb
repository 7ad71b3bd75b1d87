' Handles picture and movie selection, the command links clicked inside the movie web page, and
' the watch later list. Selected movies are the entries of g_videoSelectedParams, and selected
' pictures are the tblPictures rows whose selected flag is set. The highlight routines clear every
' highlight first and then redraw only the selected items that are visible. The watch later
' routines write the videowatchlater table through ExecSQL before refreshing the display.
' RemoveVideoFromDisplayById keeps the three video row dictionaries and the display counters in
' step.
Option Explicit On
Imports Microsoft.Win32
Imports System.Threading
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Threading.Thread
Imports System.Linq
Imports System.Management
Imports MyMediaMgmt
Imports System.Windows.Input
Imports System.Xml.XPath
Imports HtmlAgilityPack
Imports WMPLib
Imports MMOutlookBar
Imports Newtonsoft.Json
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports OfficeOpenXml.Drawing
Imports OfficeOpenXml.Style.XmlAccess
Imports System.Reflection.Emit
Imports MediaInfoNET
Imports MetadataExtractor
Imports MetadataExtractorUwpExtension

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Set by doSelectPicture to the id of the last picture whose index was found.
    ''' </summary>
    Private selectedPictureID As Long

    Public Function getSelectedImages_Count() As Integer
        Dim cnt As Integer = 0

        Try
            If (Not IsNothing(tblPictures)) Then
                If (tblPictures.Count > 0) Then
                    ' Returns 0 when the table is Nothing or empty, and also when any exception is
                    ' raised, because the Catch swallows it.
                    cnt = tblPictures.FindAll(Function(t As pictures) t.selected).Count
                End If
            End If
        Catch ex As Exception

        End Try

        getSelectedImages_Count = cnt

    End Function

    Public Sub doUnselectAllMovies(Optional onlyifone As Boolean = False)

        ' VB's And evaluates both sides, so the grid count is always read. With onlyifone True
        ' and, say, 3 rows selected, nothing is cleared. With onlyifone False, everything is
        ' always cleared.
        If (Not (onlyifone And videogrid_getSelectedGridRowsCount() > 1)) Then
            videogrid_doClearSelectedRows()

            'Remove the highlighted rows
            doUnhighlightAllMedia()

            doClearSelectableItems(WebBrowser1)
            doUpdateSelectedMediaDisplay(mediaTypes.movie)
        End If
    End Sub

    Public Sub doHighlightFirstSelectedMovie()

        If (g_videoSelectedParams.Count > 0) Then
            ' Takes the first entry in the dictionary's enumeration order. List and text views
            ' highlight that movie's cell by ID, while the thumbnail view scrolls the page to its
            ' idx through JavaScript.
            Dim mp As videoSelectedParams = g_videoSelectedParams.Values(0)
            Select Case videoPageView
                Case g_VideoPageViews.DisplayAsList, g_VideoPageViews.DisplayAsText
                    highlightCell((mp.ID))
                Case g_VideoPageViews.DisplayAsThumbNail
                    execJSScript(WebBrowser1, "doScrollRowIntoView(" & mp.idx & ");")
            End Select
        End If
    End Sub

    Public Sub doHighlightSelectedMovieThumbs()
        Dim p As videoSelectedParams


        'Remove the highlighted rows
        doUnhighlightAllMedia()

        ' Only movies currently shown as thumbnails are highlighted. Deselected ones lose their
        ' highlight through the unhighlight-all step above.
        For Each p In g_videoSelectedParams.Values
            If (g_VisibleMediaItems.videoThumb.ContainsKey(p.ID)) Then
                doHighlightMediaOnPage(p.ID, False, True)
            End If
        Next

        doHighlightFirstSelectedMovie()
    End Sub

    Public Sub doHighlightSelectedPictureThumbs()

        'Remove the highlighted rows
        doUnhighlightAllMedia()

        ' Same rule as for movies: only selected pictures that have a visible thumbnail get
        ' highlighted.
        For Each p As pictures In tblPictures.FindAll(Function(t) t.selected)
            If (g_VisibleMediaItems.imageThumb.ContainsKey(p.ID)) Then
                doHighlightMediaOnPage((p.ID), False, True)
            End If
        Next

    End Sub

    ''' <summary>
    ''' typeofselect codes: 1 is a scroll click, 3 is select-highest-rated, and 9 is arrow key
    ''' navigation. Any other value behaves as a normal click. The static lastIdxClicked survives
    ''' between calls as the shift-range anchor, and -1 means no anchor yet.
    ''' </summary>
    Public Sub doSelectPicture(id As Integer, typeofselect As Integer)

        Static lastIdxClicked As Integer = -1

        Dim idx As Integer
        Dim t1 As Object
        Dim bCtrlPressed As Boolean
        Dim bShiftPressed As Boolean

        bCtrlPressed = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
        bShiftPressed = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

        'See if any pictures are already selected
        Select Case typeofselect
            Case 1 'Scroll up or down
                ' Leaves an existing multi-selection untouched, so a fake scroll click does not
                ' collapse it to one picture.
                If (getSelectedImages_Count() > 1) Then
                    'Get out because we are faking this click to scroll
                    Exit Sub
                End If
            Case 3 'selecting highest rated
                If (getSelectedImages_Count() > 0) Then
                    doUnselectAllPictures()
                End If
            Case 9 'Calling from click in arrow key nav
                ' Arrow key navigation acts as if Ctrl were held, so the current selection is
                ' kept.
                bCtrlPressed = True
        End Select

        idx = doGetImageIndexById(id)
        If (idx >= 0) Then

            ' A plain click with neither modifier replaces the selection.
            If (Not bCtrlPressed And Not bShiftPressed) Then
                doUnselectAllPictures()
            End If

            If (bShiftPressed And lastIdxClicked <> -1) Then
                'Did they select another and hold down shift key
                'Store the previously highlighted
                execJSScript(WebBrowser2, "doSetBypassSelectEvent(1);")

                ' Walks from the anchor toward idx, stepping +1 or -1 and skipping the anchor
                ' itself. Example: anchor 2, idx 5 toggles rows 3 and 4 with
                ' bListSelectionAllEvent True. Row 5 is toggled with the bypass turned off and the
                ' flag False, so only the last row is handled as a normal selection event.
                For t1 = lastIdxClicked To idx Step IIf(idx > lastIdxClicked, 1, -1)
                    If (t1 <> lastIdxClicked) Then
                        If (t1 = idx) Then
                            execJSScript(WebBrowser2, "doSetBypassSelectEvent(0);")
                            bListSelectionAllEvent = False
                        Else
                            bListSelectionAllEvent = True
                        End If

                        PictureGrid_DoToggleRowSelection(t1, True, True)
                    End If
                Next

                ' Needed when idx equals the anchor: the loop then only visits the skipped anchor,
                ' and without this line the page's bypass would stay at 1.
                execJSScript(WebBrowser2, "doSetBypassSelectEvent(0);")
            Else
                PictureGrid_DoToggleRowSelection(idx, True, True)
            End If
            bListSelectionAllEvent = False

            ' Every successful selection, including a shift range, becomes the anchor for the next
            ' shift-click.
            lastIdxClicked = idx
            selectedPictureID = id
        End If


    End Sub


    ''' <summary>
    ''' Links in the movie page carry command prefixes such as copyname: or playmovie:. The URL is
    ''' unescaped first and then tested branch by branch with a case-insensitive InStr, so the first
    ''' prefix found anywhere in the URL wins. Each recognised command cancels the real navigation.
    ''' </summary>
    Private Sub WebBrowser1_Navigating(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

        Dim t As String
        Dim s As String
        Dim s2 As String

        t = e.Url.AbsoluteUri
        'Replace %20 with space and {}
        t = Uri.UnescapeDataString(t)

        If (InStr(1, UCase(t), "COPYNAME:")) Then
            e.Cancel = True
            t = Replace(t, "copyname:", "")
            t = Replace(t, "%20", " ")
            Clipboard.Clear()
            Clipboard.SetText(t)
        ElseIf (InStr(1, UCase(t), "CLEARSEARCH:")) Then
            e.Cancel = True
            clearSearchFilters()
        ElseIf (InStr(1, UCase(t), "SEARCHMOVIES:")) Then
            e.Cancel = True
            showSearchOptions(2, False)
        ElseIf (InStr(1, UCase(t), "SHOWALL:")) Then
            e.Cancel = True
            'Need to set the radio button to move it to the front
            Me.optVidOptions1.Checked = True
        ElseIf (InStr(1, UCase(t), "SHOWFAVORITES:")) Then
            e.Cancel = True
            Me.optVidOptions2.Checked = True
        ElseIf (InStr(1, UCase(t), "SHOWRECENT:")) Then
            e.Cancel = True
            Me.optVidOptions3.Checked = True
        ElseIf (InStr(1, UCase(t), "SHOWMOSTVIEWED:")) Then
            e.Cancel = True
            Me.optVidOptions4.Checked = True
        ElseIf (InStr(1, UCase(t), "NAVIGATE:")) Then
            t = Replace(t, "navigate:", "")
            e.Cancel = True
            ' Expects navigate:COMMAND:...:ARG. The text before the first colon is uppercased as
            ' the command, and the text after the last colon is the argument. Example:
            ' navigate:page:3 becomes "PAGE" and "3".
            doRaiseGenerateVideoPageEvent(UCase(Mid(t, 1, InStr(1, t, ":") - 1)), Mid(t, InStrRev(t, ":") + 1))
        ElseIf (InStr(1, UCase(t), "REMAKETHUMBS:")) Then
            e.Cancel = True
            ' Removes the prefix and any double quotes, leaving the movie id, which is then
            ' resolved to a movie name.
            s = Replace(Replace(Replace(t, "remakethumbs:", ""), Chr(34), ""), "%20", " ")

            'Delete the thumbs and remake them
            s2 = getMovieNameById(s)

            If (doesMovieExist(s2)) Then
                ' The thumbnail job is queued only if the movie exists and the user answers Yes.
                ' It is set up as a single forced job: totalcnt 1, updateSingle True and
                ' onlyIfNeeded False.
                If (frmEZFPMessageBox.showEZFPMsgBox("Make thumbnails for '" & s2 & "'?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec") = MsgBoxResult.Yes) Then
                    frmMakeVidThumbs.init()
                    frmMakeVidThumbs.addToQueue(s, s2)
                    frmMakeVidThumbs.totalcnt = 1
                    frmMakeVidThumbs.updateSingle = True
                    frmMakeVidThumbs.onlyIfNeeded = False
                    frmMakeVidThumbs.suppressMsg = False
                    frmMakeVidThumbs.customThumbnails = False
                    initVideoThumbMaker(Me)

                    highlightMovieInListAndPage(s, False, "", False)
                End If
            End If
        ElseIf (InStr(1, UCase(t), "SHOWINFO:")) Then
            e.Cancel = True
            s = Replace(Replace(Replace(t, "showinfo:", ""), Chr(34), ""), "%20", " ")

            'Show information about this movie
            showMovieInfoDialog(getMovieNameById(s))

        ElseIf (InStr(1, UCase(t), "REFRESHMOVIES:")) Then
            e.Cancel = True

            'We need to set the focus of the app to this form first if this is a movie
            'since we are popping up a movie library
            tmrRefreshMovies.Enabled = True

        ElseIf (InStr(1, UCase(t), "PLAYMOVIE:")) Then
            e.Cancel = True
            s = Replace(t, "playmovie:", "")
            s2 = getMovieNameById(s)

            ' The flag is raised only while Playit runs and is lowered right after.
            bBypassListSelectionEvent = True
            Playit(s, s2)
            bBypassListSelectionEvent = False

        ElseIf (InStr(1, UCase(t), UCase("videolibrary")) <= 0 And Not (t.Contains("blank.htm"))) Then
            e.Cancel = True
        End If


    End Sub


    ''' <summary>
    ''' Returns False and changes nothing for an unregistered version. Deleting the video's existing
    ''' row before the insert keeps at most one watch later entry per video. The new row's ID comes
    ''' from getNextWatchLaterId.
    ''' </summary>
    Public Function addVideoToWatchLater(ID As Integer) As Boolean

        addVideoToWatchLater = False
        If (Not isUnregisteredVersion) Then

            ExecSQL("DELETE videowatchlater WHERE videoid = {0}", ID)
            ExecSQL("INSERT INTO videowatchlater (ID, videoid) " _
                & "values ({0},{1})", getNextWatchLaterId(), ID)

            updateDisplayWatchLater(ID, True)
            addVideoToWatchLater = True
        End If

    End Function


    ' doMovieNavigate command that shows the watch later list again from its first page.
    Private Enum WatchLaterNavCommand
        changePage = 26
    End Enum

    ''' <summary>
    ''' typ 0 adds each selected movie to watch later and typ 1 removes it. The guard tests the
    ''' grid's selected row count, but the loop walks g_videoSelectedParams by key position.
    ''' </summary>
    Public Sub doAddToWatchLater(typ As Integer, Optional removeall As Boolean = False)
        Dim p As videoSelectedParams
        Dim x As Integer


        If (videogrid_getSelectedGridRowsCount() > 0) Then
            For x = 0 To g_videoSelectedParams.Count - 1
                p = g_videoSelectedParams(g_videoSelectedParams.Keys(x))

                Select Case typ
                    Case 0
                        ' For an unregistered version the message is shown once and the whole loop
                        ' stops.
                        If (isUnregisteredVersion) Then
                            showUnregisteredMessage()
                            Exit For
                        End If
                        addVideoToWatchLater(p.ID)
                        doShowEZFPInformationMsg("Added to watch later", , , p.ID)

                    Case 1
                        'Delete the item
                        ExecSQL("DELETE videowatchlater WHERE videoid = {0}", p.ID)

                        ' Outside the watch later view each row is updated in place. Inside that
                        ' view the list is rebuilt once after the loop instead.
                        If (Not g_videoDisplayObject.watchlater) Then
                            updateDisplayWatchLater(p.ID, False)
                            doShowEZFPInformationMsg("Removed from watch later", , , p.ID)
                        End If

                End Select

            Next x

            'With this, we are going to reset the view to exclude the highlighted rows
            'and move to the top of the list
            If (removeall) Then
                'Reset the page to the first one
                doMovieNavigate(WatchLaterNavCommand.changePage, "")
            Else
                If (typ = 1) Then
                    If (g_videoDisplayObject.watchlater) Then
                        ' Builds a plural-aware message, e.g. 1 gives "1 video removed" and 2
                        ' gives "2 videos removed". Reselecting optVidOptions5 then redisplays the
                        ' watch later list.
                        g_EZFPMessage = g_videoSelectedParams.Count & " video" & If((g_videoSelectedParams.Count > 1), "s", "") & " removed from watch later"
                        handleVidOptionSelect(optVidOptions5)
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' g_videoGridRowsByID maps a movie ID to its key in g_videoGridRows, and g_videoGridRowsByName
    ''' is keyed by fullpath &amp; fileName. All three entries are removed together.
    ''' </summary>
    Private Sub RemoveVideoFromDisplayById(ID As Integer, Optional clearSelected As Boolean = False)

        Dim r As videoProps

        If (g_videoGridRowsByID.ContainsKey(ID)) Then
            If (g_videoGridRows.ContainsKey(g_videoGridRowsByID(ID))) Then
                r = g_videoGridRows(g_videoGridRowsByID(ID))
                If (g_videoGridRowsByName.ContainsKey(r.fullpath & r.fileName)) Then
                    g_videoGridRowsByName.Remove(r.fullpath & r.fileName)
                End If
                g_videoGridRows.Remove(g_videoGridRowsByID(ID))
                g_videoGridRowsByID.Remove(ID)

                ' Displayed counts shrink only while a filter is active. Library totals shrink
                ' only outside the watch later view, where removal means leaving the list rather
                ' than the library.
                If gVideoFiltered Then
                    gmediaContentInfo.displayVideos -= 1
                    gmediaContentInfo.displayVideoSize -= r.filesize
                End If

                If (Not g_videoDisplayObject.watchlater) Then
                    gmediaContentInfo.totalVideos -= 1
                    gmediaContentInfo.totalVideoSize -= r.filesize
                End If

                g_videoGridTotalItems -= 1
                g_VideoTotalVisibleItems -= 1
                updateStatusStrip(0, gVideoFiltered)
            End If
        End If

        ' Runs even when the ID is not in the dictionaries, so the page's isotope item and row are
        ' removed regardless.
        execJSScript(WebBrowser1, "removeIsotopeItem(" & ID & "); deleteRowById(" & ID & ");")

        If (clearSelected) Then
            videogrid_doClearSelectedRows()
        End If

    End Sub

    Public Sub NavVideoThumbnailPanel(idx As Integer, Optional isLightBoxDisplay As Boolean = True)
        Dim id As Integer
        Dim r As videoProps

        ' Row keys are not renumbered after RemoveVideoFromDisplayById, so an index within 0 to
        ' total-1 can still be absent. That is why it is checked with ContainsKey before use.
        If (idx >= 0 And idx <= g_videoGridTotalItems - 1) Then
            If (g_videoGridRows.ContainsKey(idx)) Then
                r = (g_videoGridRows(idx))
                id = r.ID
                doShowVideoThumbnail(0, id, idx, isLightBoxDisplay)
            End If
        End If

    End Sub

End Class
