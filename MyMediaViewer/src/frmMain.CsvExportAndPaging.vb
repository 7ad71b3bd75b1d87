' Handles several menu and navigation requests for the main form. Selected videos are exported to
' a CSV file, written one header line and then one line per selected row. An image filename filter
' is kept as an SQL fragment in g_QuickImagefilter, and page-jump prompts are sent on to the
' matching navigation routine. For refresh and movie navigation, the code only stores a key in
' shared navigation data and enables a timer, so the move happens later in that timer's handler.
Imports MyMediaViewer.myStrings
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports Shell32
Imports System.Threading
Imports MediaInfoNET
Imports System.Text
Imports System.Runtime.InteropServices


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen



    ''' <summary>
    ''' Returns True when the current media type has at least one selected item. Unless bypassMsgBox
    ''' is set, it shows a prompt when nothing is selected.
    ''' </summary>
    Private Function ensureMediaIsSelected(Optional bypassMsgBox As Boolean = False) As Boolean
        Dim sel As Boolean = False
        ' A mediaType that matches neither case leaves sel False, so the call reports that nothing
        ' is selected.
        Select Case mediaType
            Case mediaTypes_e.videos '0 videos, 1 images
                If g_videoSelectedParams.Count > 0 Then sel = True
            Case mediaTypes_e.images
                If getSelectedImages_Count() > 0 Then sel = True
        End Select
        If Not sel Then
            If bypassMsgBox = False Then
                frmEZFPMessageBox.showEZFPMsgBox("Please select some " & If(mediaType = mediaTypes_e.videos, "videos", "images") & " or use <b>CTRL+A</b> to select all", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
            End If
        End If
        Return sel
    End Function

    Private Sub ExportListTocsvToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportListTocsvToolStripMenuItem.Click
        If g_appLocked Then
            doShowAppLockedMessage()
            Exit Sub
        End If
        If ensureMediaIsSelected() Then
            ' Keyboard shortcuts are suppressed from before the dialog opens until after the Try
            ' block, whether the export succeeds, is cancelled or fails.
            g_bypassKeyboardShortcuts = True
            Try
                With Me.SaveFileDialog1
                    ' Clearing FileName makes the dialog open without the previously chosen name.
                    .FileName = ""
                    .Filter = "CSV files|*.csv"
                    .Title = "Save video list as .csv"
                    If .ShowDialog = Windows.Forms.DialogResult.OK AndAlso .FileName <> "" Then
                        DoEvents()
                        displayStatus("Creating " & .FileName & "...", False, -1)
                        showCursor(1)
                        Dim csv As New StringBuilder
                        Dim n As Integer
                        csv.Clear()
                        Dim c As Integer = 0
                        Dim row As Integer
                        ' The header follows the order of g_videoGridColumnParams and skips the
                        ' same six column ids that are skipped for data rows below. c counts the
                        ' fields written so a comma goes only between fields. Each name is quoted
                        ' with inner quotes doubled, so Say "Hi" becomes "Say ""Hi""".
                        For Each col In g_videoGridColumnParams.Values
                            Select Case col.columnId
                                Case "thumb", "id", "checksum", "bookmarks", "thumbnail", "playlists"
                                    'ignore
                                Case Else
                                    If c > 0 Then csv.Append(",")
                                    c += 1
                                    csv.Append("""" & Replace(col.columnName, """", """""") & """")
                            End Select
                        Next

                        ' The header is written with the final flag False and each data row later
                        ' with True, so the file is built one line per call.
                        QuickWriteFile(.FileName, csv.ToString, False)
                        csv.Clear()
                        ' Rows are taken in selection-key order, and each key n is used as the
                        ' index into the grid row data.
                        For row = 0 To g_videoSelectedParams.Count - 1
                            n = g_videoSelectedParams.Keys(row)
                            ' Progress counts from 1, so with 4 selected rows the first row
                            ' reports 1/4*100 = 25 percent.
                            displayStatus("Exporting " & row + 1 & " of " & g_videoSelectedParams.Count, False, (row + 1) / g_videoSelectedParams.Count * 100)
                            c = 0
                            For Each col In g_videoGridColumnParams.Values
                                Select Case col.columnId
                                    Case "thumb", "id", "checksum", "bookmarks", "thumbnail", "playlists"
                                        'ignore
                                    Case Else

                                        ' Rating, tags and cast are read from their raw columns
                                        ' rather than the displayed ones.
                                        Dim columnid As String = col.columnId
                                        If columnid = "rating" Then columnid = "irating"
                                        If columnid = "tags" Then columnid = "rawtags"
                                        If columnid = "cast" Then columnid = "rawcast"
                                        Dim val As String = videogrid_getRowDataByIndex(n, columnid)
                                        If c > 0 Then csv.Append(",")
                                        c += 1
                                        If columnid = "rawtags" Then
                                            ' When the stored tag value is "U", the tag info for
                                            ' that row is fetched and the value is read again
                                            ' before it is written.
                                            If val = "U" Then
                                                doGetVideoTagInfo(g_videoGridRows.Values(n).fullpath, g_videoGridRows.Values(n).fileName, g_videoGridRows.Values(n).ID, n, 1, False, False)
                                                val = videogrid_getRowDataByIndex(n, columnid)
                                            End If
                                            csv.Append("""" & Replace(val, """", """""") & """")
                                        ElseIf columnid = "rawcast" Then
                                            ' Cast follows the same rule as tags: a "U" value is
                                            ' fetched for that row and then read again.
                                            If val = "U" Then
                                                doGetVideoCastInfo(g_videoGridRows.Values(n).fullpath, g_videoGridRows.Values(n).fileName, g_videoGridRows.Values(n).ID, n, 1, False)
                                                val = videogrid_getRowDataByIndex(n, columnid)
                                            End If
                                            csv.Append("""" & Replace(val, """", """""") & """")
                                        ElseIf columnid = "irating" Then
                                            ' The rating is written as full stars, plus the
                                            ' culture's decimal separator and "5" for a half star.
                                            ' For example, 3 full stars and a half star give
                                            ' "3.5", or "3,5" under a comma-decimal culture.
                                            Dim r As mediaRating = getMediaRating(val)
                                            csv.Append("""" & r.fullstars & IIf(r.halfstar, My.Application.Culture.NumberFormat.NumberDecimalSeparator & "5", "") & """")
                                        ElseIf columnid = "itemnum" Then
                                            ' The item number is this row's position in the export
                                            ' plus one, not a stored value.
                                            csv.Append("""" & row + 1 & """")
                                        ElseIf columnid = "filesize" Then
                                            ' File size is passed through convertDataToNumber
                                            ' before quoting.
                                            csv.Append("""" & Replace(convertDataToNumber(val), """", """""") & """")
                                        ElseIf columnid = "kbps" Then
                                            ' Only the " kbps" suffix is removed here, and inner
                                            ' quotes are not doubled.
                                            csv.Append("""" & Replace(val, " kbps", "") & """")
                                        Else
                                            csv.Append("""" & Replace(val, """", """""") & """")
                                        End If

                                End Select
                            Next
                            ' Each row is flushed as soon as its fields are built, and the buffer
                            ' is cleared for the next row.
                            QuickWriteFile(.FileName, csv.ToString, True)
                            csv.Clear()
                        Next
                        csv = Nothing
                        displayStatus("")
                        showCursor(0)
                        doShowEZFPInfoMessage("CSV file '" & splitFileAndPath(.FileName) & "' has been created", WebBrowser1)
                    End If
                End With
            Catch ex As Exception
                ' On failure the cursor is reset and the message is shown. Cleanup after End Try
                ' still runs.
                showCursor(0)
                frmEZFPMessageBox.showEZFPMsgBox("Could not create the CSV file: " & ex.Message, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "EazyFlixPix")
            End Try
            ' This cleanup runs after success, after a cancelled dialog and after an exception.
            displayStatus("")
            showCursor(0)
            g_bypassKeyboardShortcuts = False
        End If
    End Sub

    Private Sub MaintainSlideshowsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        ' Opens the settings pages at the playlists page with this form as owner.
        displaySettings(settingsPages_e.playlists, Me)
    End Sub

    ''' <summary>
    ''' Reverses the wrapping done in doImageFilter so the user sees plain text. For example, "
    ''' filename like '%a''b%' AND " becomes "a'b".
    ''' </summary>
    Private Function doMakeImageFilterReadable() As String
        Return g_QuickImagefilter.Replace("filename like '%", "").Replace("%' AND", "").Replace("''", "'").Trim

    End Function
    ''' <summary>
    ''' Sets or clears the filename filter for images, then reloads the image page from page 1.
    ''' </summary>
    Public Sub doImageFilter(ByVal cmd As Integer) Implements FormSnapToggleFullScreen.doImageFilter
        Select Case cmd
            Case imageNavData_e.filter
                Dim filterfor As String = frmEZFPMessageBox.showEZFPInputBox("Filter by filename:", "Filter images", doMakeImageFilterReadable())
                ' Cancelling the input leaves the current filter unchanged.
                If frmEZFPMessageBox.UserCancel Then Exit Sub
                g_QuickImagefilter = filterfor.Trim
                If g_QuickImagefilter.Length > 0 Then
                    ' Single quotes are doubled inside the SQL fragment. Empty input leaves the
                    ' filter empty, which means no filtering.
                    g_QuickImagefilter = " filename like '%" & g_QuickImagefilter.Replace("'", "''") & "%' AND "
                End If
                ' The picture count is reset and the refresh flag set so the reloaded page is
                ' counted again.
                totalPictureCount = 0 : brefreshPicsPage = True
                WebBrowser2.Navigate(setPNavData("SHOWIMGS", navData.key, 1, navData.backurl, navData.lastfolder))
            Case imageNavData_e.clearfilter
                g_QuickImagefilter = ""
                totalPictureCount = 0 : brefreshPicsPage = True
                WebBrowser2.Navigate(setPNavData("SHOWIMGS", navData.key, 1, navData.backurl, navData.lastfolder))
        End Select
    End Sub
    ''' <summary>
    ''' Prompts for a page number using the current and total pages as criteria, then sends a valid
    ''' choice to the image, folder or tag page navigator.
    ''' </summary>
    Public Sub doGotoImagePage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1) Implements FormSnapToggleFullScreen.doGotoImagePage
        Dim toimg As Integer = 0
        Try
            frmEZFPMessageBox.doSetNumberSelectionCriteria(currentpage, totalpages, 1, 0, 1, True)
            frmEZFPMessageBox.showEZFPInputBox("Goto page?", "EazyFlixPix", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", True)
            ' Any exception is swallowed and leaves toimg at 0, which fails the range check below.
            If Not frmEZFPMessageBox.UserCancel Then
                toimg = CInt(frmEZFPMessageBox.nClipPosition.Value)
            Else
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ' Navigation happens only for a page in 1..totalpages that differs from the current page.
        ' With page 3 of 10 current, entering 3 or 11 does nothing. A cmd other than 1, 2 or 3
        ' also does nothing.
        If toimg > 0 And toimg <= totalpages And toimg <> currentpage Then
            Select Case cmd
                Case 1
                    doNavigateImagePage(toimg)
                Case 2
                    doNavigateFolderPage(toimg)
                Case 3
                    ' For tag pages, idx is passed through as the first argument.
                    doNavigateImageTagPage(idx, toimg)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Works the same way as doGotoImagePage, but cmd 1 raises the video page event instead of
    ''' calling a navigator.
    ''' </summary>
    Public Sub doGotoVideoPage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1) Implements FormSnapToggleFullScreen.doGotoVideoPage
        Dim tomov As Integer = 0
        Try
            frmEZFPMessageBox.doSetNumberSelectionCriteria(currentpage, totalpages, 1, 0, 1, True)
            frmEZFPMessageBox.showEZFPInputBox("Goto page?", "EazyFlixPix", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", True)
            If Not frmEZFPMessageBox.UserCancel Then
                tomov = CInt(frmEZFPMessageBox.nClipPosition.Value)
            Else
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        If tomov > 0 And tomov <= totalpages And tomov <> currentpage Then
            Select Case cmd
                Case 1
                    doRaiseGenerateVideoPageEvent("", tomov, "")
                Case 2
                    doNavigateVideoFolderPage(tomov)
                Case 3
                    doNavigateVideoTagPage(idx, tomov)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only stores a navigation key and enables the matching timer, so the refresh runs when that
    ''' timer fires. typ 0 also clears extradata and marks video navigation as in progress. Any
    ''' other typ does nothing.
    ''' </summary>
    Public Sub doRefreshMediaContent(ByVal typ As Integer) Implements FormSnapToggleFullScreen.doRefreshMediaContent
        Select Case typ
            Case 0 'movies
                ezfpVideoNavigationData.key = 7
                ezfpVideoNavigationData.extradata = ""
                ezfpVideoNavigationData.navigating = True
                tmrNavMovies.Enabled = True
            Case 1 'images
                ezfpImageNavigationData.key = 6
                tmrNavImages.Enabled = True
        End Select
    End Sub


    ''' <summary>
    ''' Stores the command and its extra text for the movie timer to act on. Nothing navigates until
    ''' tmrNavMovies fires.
    ''' </summary>
    Public Sub doMovieNavigate(ByVal cmd As Integer, Optional ByVal navigate As String = "") Implements FormSnapToggleFullScreen.doMovieNavigate
        ezfpVideoNavigationData.key = cmd
        ezfpVideoNavigationData.extradata = navigate
        ezfpVideoNavigationData.navigating = True
        tmrNavMovies.Enabled = True
    End Sub

End Class
