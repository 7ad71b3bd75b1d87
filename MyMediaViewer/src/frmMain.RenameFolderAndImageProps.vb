' Paints the header status area, renames folders on disk, and fills in image tags and titles in
' the background. The painter reads position, text, progress and bar height from
' g_ezfpStatusDisplayParams. It draws the logo when the status is empty, and otherwise draws the
' status text and a progress bar. A folder rename moves the directory first, then rewrites the
' image and video folder paths, then rebuilds whichever page is current. Image properties are
' queued by grid position in g_ezfpImageProps, resolved by bgwImageProps on a worker thread,
' pushed into WebBrowser2 through ProgressChanged, and cleared or restarted in RunWorkerCompleted.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Linq
Imports System.Threading.Thread

Imports CustomFileCopier
Imports FileOperationAPIWrapper
Imports Imazen.WebP
Imports Newtonsoft.Json
Imports MadMilkman.Ini

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


#Region "Custom ToolBar Stuff"

    ''' <summary>
    ''' Exceptions are swallowed so a failed draw leaves the header unpainted instead of breaking
    ''' the paint event.
    ''' </summary>
    Private Sub doDrawHeaderStatus(ByRef g As Graphics)
        Try
            'set up graphic
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' Static keeps one HeaderStatusConfig across calls, and updateMyConfig refreshes it
            ' from g on each paint before its colours are used.
            Static ezfpHead As New HeaderStatusConfig

            'draw background
            ezfpHead.updateMyConfig(g)

            Dim caption As String
            Using bgbrush As New SolidBrush(ezfpHead.backColor10)
                g.FillRectangle(bgbrush, g_ezfpStatusDisplayParams.coords)
            End Using

            'draw text
            caption = g_ezfpStatusDisplayParams.status
            Select Case caption
                Case ""
                    If IsNothing(headerLogoE) Then createHeaderEZFPLogo(0)
                    ' Centres the logo in coords, e.g. X=100, Width=300 and a logo 100 wide gives
                    ' 100 + (300-100)/2 = 200. The logo is created on first use when headerLogoE
                    ' is still Nothing.
                    g.DrawImage(headerLogoE, New Point(g_ezfpStatusDisplayParams.coords.X + ((g_ezfpStatusDisplayParams.coords.Width - headerLogoE.Width) / 2), _
                                                       g_ezfpStatusDisplayParams.coords.Y + ((g_ezfpStatusDisplayParams.coords.Height - headerLogoE.Height) / 2)))
                Case Else
                    Dim fontY As Integer = g_ezfpStatusDisplayParams.coords.Y + CInt(g_ezfpStatusDisplayParams.coords.Height / 2)
                    Dim fontX As Integer = g_ezfpStatusDisplayParams.coords.X + CInt((g_ezfpStatusDisplayParams.coords.Width - (g_ezfpStatusDisplayParams.coords.Width * 0.5)) / 2)

                    Using fontstatus As New Font("Tahoma", getDPIElementValue(19, 8, ""), FontStyle.Bold, _
                                          GraphicsUnit.Point)
                        Using stringFormat As New StringFormat
                            stringFormat.Alignment = StringAlignment.Center
                            stringFormat.LineAlignment = StringAlignment.Center
                            ' One line only; text wider than the rectangle, which is inset 10 px
                            ' on each side, ends in an ellipsis.
                            stringFormat.Trimming = StringTrimming.EllipsisCharacter
                            stringFormat.FormatFlags = StringFormatFlags.NoWrap

                            ' The stored colour has no leading "#", so one is added for FromHtml,
                            ' e.g. "FFFFFF" becomes "#FFFFFF".
                            Using forecolorbrush As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                                g.DrawString(g_ezfpStatusDisplayParams.status, fontstatus, forecolorbrush, New RectangleF(g_ezfpStatusDisplayParams.coords.X + 10, _
                                                                                                             g_ezfpStatusDisplayParams.coords.Y, g_ezfpStatusDisplayParams.coords.Width - 20, g_ezfpStatusDisplayParams.coords.Height), stringFormat)
                            End Using
                            fontY += CInt(ezfpHead.lineHeight / 2)
                        End Using
                    End Using

                    ' The bar runs along the bottom of coords, barheight tall and inset 1 px left
                    ' and right, over its own background fill.
                    fontY = g_ezfpStatusDisplayParams.coords.Y + g_ezfpStatusDisplayParams.coords.Height - g_ezfpStatusDisplayParams.barheight
                    fontX = g_ezfpStatusDisplayParams.coords.X + 1
                    Using backbrush As New SolidBrush(ezfpHead.backColor120)
                        g.FillRectangle(backbrush, New Rectangle(fontX, fontY, g_ezfpStatusDisplayParams.coords.Width - 2, g_ezfpStatusDisplayParams.barheight))
                    End Using

                    ' A progress of -99 leaves only the empty bar. A progress of 0 tiles
                    ' waitBitmap across it, if one exists. Any other value fills a share of the
                    ' width: an inner width of 300 at progress 25 gives 300 * (25/100) = 75 px,
                    ' since "/" is floating-point division in VB.
                    Select Case g_ezfpStatusDisplayParams.progress
                        Case -99

                        Case 0 'scanning
                            If Not IsNothing(ezfpHead.waitBitmap) Then
                                Using backbrush As New TextureBrush(ezfpHead.waitBitmap, WrapMode.Tile)
                                    g.FillRectangle(backbrush, New Rectangle(fontX, fontY, g_ezfpStatusDisplayParams.coords.Width - 2, g_ezfpStatusDisplayParams.barheight))
                                End Using
                            End If

                        Case Else
                            Using forebrush As New SolidBrush(ezfpHead.backColor40)
                                g.FillRectangle(forebrush, New Rectangle(fontX, fontY, (g_ezfpStatusDisplayParams.coords.Width - 2) * (g_ezfpStatusDisplayParams.progress / 100), g_ezfpStatusDisplayParams.barheight))
                            End Using
                    End Select

            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Renames the last segment of existingFolderName. A non-empty inFolderName is used as the new
    ''' name directly; otherwise the user is prompted with the current name prefilled.
    ''' </summary>
    Private Sub doRenameFolder(existingFolderName As String, Optional inFolderName As String = "")

        existingFolderName = removeSlash(existingFolderName)

        ' Only a path with at least one separator is handled. A bare name does nothing. On Linux the
        ' stored form is native but for its trailing "\" (e.g. "/media/Shows\"), so it is split natively.
        If getNativePath(existingFolderName).Contains(Path.DirectorySeparatorChar) Then
            ' entireName keeps the full original path so the prompt can show it.
            Dim entireName As String = existingFolderName, newFolderName As String = ""
            Dim splitNames() As String = Split(getNativePath(existingFolderName), Path.DirectorySeparatorChar)
            ' The last split part is the folder's own name, e.g. "/media/Shows" splits into "",
            ' "media", "Shows" and gives "Shows".
            existingFolderName = splitNames(splitNames.Length - 1)

            If inFolderName.Length > 0 Then
                newFolderName = inFolderName
            Else


                newFolderName = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this folder:" & vbNewLine & vbNewLine & _
                                                                   "<b>" & entireName & "</b>", "Rename folder", existingFolderName, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, True, 0, False, 0, Nothing, False, False, "", "", False)

                ' Cancelling exits before the cursor, status or bypass flag have been touched, so
                ' there is nothing to restore.
                If frmEZFPMessageBox.UserCancel Then Exit Sub

            End If

            ' The comparison is case-sensitive, so "shows" for "Shows" counts as a rename; a blank
            ' or whitespace-only name does nothing.
            If Not newFolderName.Equals(existingFolderName) And newFolderName.Trim.Length > 0 Then
                showCursor(eumCursorType.WaitCursor)
                displayStatus("Renaming folder and updating database...", False, -1, False)
                ' Status updates are bypassed while the work runs; the flag is cleared after the
                ' Try on every path except cancel.
                g_bypassStatusUpdate = True
                Try
                    Dim oldfolder As String = "", newFolder As String = ""
                    ' Rebuilds both paths from the split parts, swapping only the last one. Parts
                    ' "", "media", "Old" with new name "New" give "/media/Old" and "/media/New",
                    ' and "C:", "Videos", "Old" give "C:\Videos\Old" and "C:\Videos\New".
                    For x As Integer = 0 To splitNames.Length - 1
                        ' x > 0 keeps the leading "/" of "/media/Old" (its first part is empty).
                        If x > 0 Then oldfolder &= Path.DirectorySeparatorChar
                        oldfolder &= splitNames(x)
                        If x > 0 Then newFolder &= Path.DirectorySeparatorChar
                        If x = splitNames.Length - 1 Then
                            newFolder &= newFolderName
                        Else
                            newFolder &= splitNames(x)
                        End If
                    Next
                    ' Both paths get the stored form's trailing "\" for the record updates;
                    ' getNativePath converts them for the file system calls.
                    oldfolder &= "\"
                    newFolder &= "\"

                    ' The message branch below runs both when the target already exists and when
                    ' the source folder is missing.
                    If Directory.Exists(getNativePath(oldfolder)) And Not Directory.Exists(getNativePath(newFolder)) Then

                        ' The directory moves before any record changes, so if Move throws, the
                        ' Catch shows the error and no paths are rewritten.
                        Directory.Move(getNativePath(oldfolder), getNativePath(newFolder))
                        doUpdateQAImageFolders(oldfolder, newFolder)

                        ' Records and pages are updated only once the renamed folder is confirmed
                        ' on disk.
                        If Directory.Exists(getNativePath(newFolder)) Then
                            'update images
                            frmSettings.doUpdateImageFolderPath(oldfolder, newFolder, True, True, False)

                            doImageFoldersUpdated(True, True, False)

                            'get videos that have this folder
                            frmSettings.doUpdateVideoFolderPath(oldfolder, newFolder, True, False, False, True, False)

                            'remake myvideoinfo object and remake video page
                            doVideoFoldersUpdated(True, True, "", Nothing, False)

                            ' Only the page for the current media type is rebuilt; its
                            ' current-folder collection is updated first so the rebuilt header
                            ' uses the new path.
                            Select Case mediaType
                                Case eumMediaType.Video
                                    doUpdateCurrentVideoFolderCollection(oldfolder, newFolder) 'need this for new header so shows proper folder name
                                    remakeVideoPage(True, True)
                                Case eumMediaType.Pictures
                                    doUpdateCurrentFolderCollection(oldfolder, newFolder)
                                    rebuildPicturePage(-1, True)
                            End Select
                            showCursor(eumCursorType.Arrow)
                        End If
                    Else
                        frmEZFPMessageBox.showEZFPMsgBox(newFolder & " already exists", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End If
                Catch ex As Exception
                    frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End Try
            End If
            ' Runs after a completed, skipped or failed rename, resetting what the rename branch
            ' set.
            g_bypassStatusUpdate = False
            showCursor(eumCursorType.Arrow)
            displayStatus("", False, -1, False)
        End If

    End Sub

    ''' <summary>
    ''' Nothing is renamed here: the script sets ezfp_background_edit and clicks the category
    ''' element, e.g. "#cn7" for ID 7, so the page's own edit handling takes over. Nothing happens
    ''' when no category is current.
    ''' </summary>
    Private Sub doGlobalRenameCategory()
        Select Case mediaType
            Case eumMediaType.Video
                If currentVideoCategory.Length > 0 Then
                    'toggle title so it becomes editable
                    execJSScript(WebBrowser1, "ezfp_background_edit = true; $('#cn" & currentVideoCategoryID & "').click();", False)
                End If
            Case eumMediaType.Pictures
                If currentPictureCategory.Length > 0 Then
                    execJSScript(WebBrowser2, "ezfp_background_edit = true; $('#cn" & currentPictureCategoryID & "').click();", False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' On the folder list page with a folder index set, the folder cell is clicked so it is edited
    ''' in the page. On any other page, or without an index, aboveCodeDone stays True and the
    ''' input-box rename runs instead.
    ''' </summary>
    Private Sub doGlobalRenameFolder()
        If currentFolderName.Length > 0 Then
            Dim aboveCodeDone As Boolean = True
            Select Case mediaType
                Case eumMediaType.Video
                    Select Case iVideoPage
                        Case 1 'initial folder page
                            If currentFolderIdx > -1 Then
                                aboveCodeDone = False
                                ' The element id is the folder name after stripCharacters,
                                ' followed by "_td_fldr".
                                execJSScript(WebBrowser1, "ezfp_background_edit = true; $('#" & stripCharacters(currentFolderName) & "_td_fldr').click();", False)
                            End If
                    End Select
                Case eumMediaType.Pictures
                    Select Case iImagePage
                        Case IMAGE_PAGE_FOLDERS 'initial folder page
                            If currentFolderIdx > -1 Then
                                aboveCodeDone = False
                                execJSScript(WebBrowser2, "ezfp_background_edit = true; $('#" & stripCharacters(currentFolderName) & "_td_fldr').click();", False)
                            End If
                    End Select
            End Select

            If aboveCodeDone Then doRenameFolder(currentFolderName.Trim(), "")
        End If
    End Sub

    ''' <summary>
    ''' The three menu handlers only forward their option to doFolderCategoryMenuOption.
    ''' </summary>
    Private Sub RenameCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameCategoryToolStripMenuItem.Click
        doFolderCategoryMenuOption(eumFolderMenuOption.Rename_Category)
    End Sub

    Private Sub RenameFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameFolderToolStripMenuItem.Click
        doFolderCategoryMenuOption(eumFolderMenuOption.Rename_Folder)
    End Sub

    Private Sub PasteToFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToFolderToolStripMenuItem.Click
        doFolderCategoryMenuOption(eumFolderMenuOption.Paste_to_Folder)
    End Sub

    ''' <summary>
    ''' Fills the strip with a gradient based on the page header back colour.
    ''' </summary>
    Private Sub ToolBarStrip2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles ToolBarStrip2.Paint
        gradientFillControl(ToolBarStrip2, e.Graphics, True, g_programColors.cPageHdrBackcolor, 30)
    End Sub

    ''' <summary>Inaccessible videos are listed directly (powerSearchShowOrphans) instead of through the navigation timer.</summary>
    Private g_powerSearch As Boolean = False

    ''' <summary>
    ''' With g_powerSearch set, inaccessible videos are listed directly; otherwise the search goes
    ''' through doMovieNavigate.
    ''' </summary>
    Public Sub doFindVidInaccessible() Implements FormSnapToggleFullScreen.doFindVidInaccessible
        If g_powerSearch Then
            powerSearchShowOrphans()
        Else
            doMovieNavigate(eumActMovieNav.SearchOrphaned, "")
        End If

    End Sub

    Public Sub doRemovel_pictureFolderInfo(folder As String)
        ' Removes the folder only when present, and the Add below skips duplicates, so each folder
        ' is listed at most once.
        If l_pictureFolderInfo.totalFolders.Contains(folder) Then l_pictureFolderInfo.totalFolders.Remove(folder)
    End Sub

    Public Sub doAddl_pictureFolderInfo(folder As String)
        If Not l_pictureFolderInfo.totalFolders.Contains(folder) Then l_pictureFolderInfo.totalFolders.Add(folder)
    End Sub

#End Region

#Region "Header Folder Options"

    Private Sub UpdateVideoPathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateVideoPathToolStripMenuItem.Click
        ' At least one selected video is needed, since the first selection's fullpath is read as
        ' the old folder before any prompt.
        Dim foldercheck As String = g_videoSelectedParams.Values(0).fullpath, newfoldercheck As String
        If doPromptUpdateFolderSelection(removeSlash(foldercheck), 0) = DialogResult.OK Then
            newfoldercheck = frmFolderBrowser.txtSelectedFolder.Text
            ' The chosen folder gets a trailing separator to match the stored form of foldercheck.
            newfoldercheck = addSlash(newfoldercheck)
            ' The first button names the selection count, e.g. "Update 1 video" or "Update 3
            ' videos".
            frmEZFPMessageBox.doSetOptionButtonText("Update " & g_videoSelectedParams.Count & " video" & If(g_videoSelectedParams.Count > 1, "s", ""), "Update all videos")
            frmEZFPMessageBox.showEZFPMsgBox("Old path: <b>" & removeSlash(foldercheck) & "</b>" & vbNewLine & _
                                       "New path: <b>" & removeSlash(newfoldercheck) & "</b>" & vbNewLine & vbNewLine & _
                                       "Update video path?", MsgBoxStyle.Question, CType(992, MsgBoxStyle), "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            ' Key 1 updates each selected video by its ID; key 2 rewrites the folder path for all
            ' videos under foldercheck. A key of 0 or less changes nothing and skips the reload.
            If frmEZFPMessageBox.ezfpResultKey > 0 Then
                Select Case frmEZFPMessageBox.ezfpResultKey
                    Case 1
                        For Each myvidparam As videoSelectedParams In g_videoSelectedParams.Values
                            frmSettings.doUpdateVideoPath(myvidparam.fullpath, newfoldercheck, CInt(myvidparam.ID))
                        Next
                    Case 2
                        frmSettings.doUpdateVideoFolderPath(foldercheck, newfoldercheck, False, True, False, False, False)
                End Select
                ' Set before the reload so the reloaded video object is flagged to highlight the
                ' last selected movie.
                HighlightLastSelectedMovie = True
                doReloadVideoObject(True, False)

                displayStatus("", False, -1, False)
            End If
        End If
    End Sub

    Private Sub UpdateImagePathToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateImagePathToolStripMenuItem.Click

    End Sub

    Private Sub ViewImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewImageToolStripMenuItem.Click
        Try
            If gPicture.Trim.Length > 0 Then
                ' gPicture is split into its path and file name parts to look up the picture ID.
                ' Any failure here is ignored and nothing is shown.
                Dim imgID As Integer = getPictureIDByName(splitFileAndPath(gPicture, True), splitFileAndPath(gPicture, False))
                doGlobalShowMaxPicture(imgID, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Picture Page Reserved Background op"

    ''' <summary>
    ''' Queues one entry per grid position while the images page is shown. A position already queued
    ''' is neither re-added nor reset, so it is not looked up again until the collection is cleared.
    ''' </summary>
    Public Sub doGetImageProps(position As Integer, imgID As Integer)
        If iImagePage = IMAGE_PAGE_IMAGES Then
            If Not g_ezfpImageProps.ContainsKey(position) Then
                Dim iProp As New ezfpImageProps
                iProp.imgID = imgID
                iProp.position = position
                iProp.ptags = ""
                iProp.ptitle = ""
                iProp.processed = False
                ' TryAdd leaves any entry that appeared for the same key between the check and the
                ' add.
                g_ezfpImageProps.TryAdd(position, iProp)
            End If
            ' When the worker is busy, the entry is picked up by its next pass, or by the restart
            ' in RunWorkerCompleted.
            If Not bgwImageProps.IsBusy Then bgwImageProps.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Each pass walks a ToList snapshot, so entries added during a pass are seen on the next one.
    ''' Passes repeat until nothing is unprocessed, the page changes or cancellation is requested.
    ''' </summary>
    Private Sub bgwImageProps_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwImageProps.DoWork
        Do Until hasImageProps() = False
            For Each iProp As ezfpImageProps In g_ezfpImageProps.Values.ToList
                Try
                    ' Positions past the end of tblPictures are skipped and marked processed. An
                    ' entry whose lookup throws is also marked processed and is not tried again.
                    If iProp.position <= tblPictures.Count - 1 AndAlso Not iProp.processed Then
                        iProp.ptags = ""
                        iProp.ptitle = ""
                        ' A null value or a literal "U" is replaced by a lookup through
                        ' picturegrid_doGetTagInfo; the title below follows the same rule.
                        iProp.ptags = If(IsNothing(tblPictures(iProp.position).tags), "U", tblPictures(iProp.position).tags)
                        If iProp.ptags.Equals("U") Then
                            iProp.ptags = picturegrid_doGetTagInfo(tblPictures(iProp.position).fullpath, _
                                                          tblPictures(iProp.position).filename, _
                                                          iProp.imgID, iProp.position, 1, False, False)
                        End If
                        iProp.ptitle = If(IsNothing(tblPictures(iProp.position).title), "U", tblPictures(iProp.position).title)
                        If iProp.ptitle.Equals("U") Then
                            iProp.ptitle = picturegrid_doGetTitle(tblPictures(iProp.position).fullpath, _
                                                          tblPictures(iProp.position).filename, _
                                                          iProp.imgID, iProp.position, False, False, True)
                        End If
                        iProp.processed = True
                        ' Stored back under its position so hasImageProps and later passes see the
                        ' entry as processed.
                        g_ezfpImageProps(iProp.position) = iProp
                        ' Hands the finished entry to ProgressChanged, which runs on the UI
                        ' thread; the percentage is not used.
                        bgwImageProps.ReportProgress(0, iProp)
                    End If
                Catch ex As Exception
                    'do nothing
                Finally
                    ' Skipped and failed entries are also marked processed, so hasImageProps turns
                    ' False and the Do loop can end.
                    If Not iProp.processed Then
                        iProp.processed = True
                        g_ezfpImageProps(iProp.position) = iProp
                    End If
                End Try
                If iImagePage <> IMAGE_PAGE_IMAGES OrElse bgwImageProps.CancellationPending Then Exit For
            Next

            If iImagePage <> IMAGE_PAGE_IMAGES OrElse bgwImageProps.CancellationPending Then Exit Do
        Loop
        ' Passes cancellation on so RunWorkerCompleted sees e.Cancelled and clears the queue.
        e.Cancel = bgwImageProps.CancellationPending
    End Sub

    ''' <summary>
    ''' For imgID 42, this fills "42_tags" and "ezfp_42_title" with HTML-encoded text and sets the
    ''' raw title as the element's title attribute. Blank values leave the page unchanged, and DOM
    ''' errors are ignored.
    ''' </summary>
    Private Sub bgwImageProps_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwImageProps.ProgressChanged
        Try
            If iImagePage = IMAGE_PAGE_IMAGES Then
                Dim iProp As ezfpImageProps = CType(e.UserState, ezfpImageProps)
                If iProp.ptags.Trim.Length > 0 Then
                    updateInnerHTML(WebBrowser2, iProp.imgID & "_tags", System.Net.WebUtility.HtmlEncode(iProp.ptags))
                End If
                If iProp.ptitle.Trim.Length > 0 Then
                    updateInnerHTML(WebBrowser2, "ezfp_" & iProp.imgID & "_title", System.Net.WebUtility.HtmlEncode(iProp.ptitle))
                    WebBrowser2.Document.GetElementById("ezfp_" & iProp.imgID & "_title").SetAttribute("title", iProp.ptitle)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restarts only when entries were queued after the worker's last check. A cancel, a page
    ''' change or an empty queue clears the collection so positions can be queued again.
    ''' </summary>
    Private Sub bgwImageProps_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwImageProps.RunWorkerCompleted
        If iImagePage = IMAGE_PAGE_IMAGES Then
            If e.Cancelled Then
                g_ezfpImageProps.Clear()
            Else
                'Does work carried over need to restart bgw? Else clear collection
                If hasImageProps() Then
                    bgwImageProps.RunWorkerAsync()
                Else
                    g_ezfpImageProps.Clear()
                End If
            End If
        Else
            g_ezfpImageProps.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Scans a snapshot and stops at the first unprocessed entry; an empty collection gives False.
    ''' </summary>
    Private Function hasImageProps() As Boolean
        Dim retval As Boolean = False
        For Each tProps In g_ezfpImageProps.Values.ToList
            If Not tProps.processed Then
                retval = True
                Exit For
            End If
        Next
        Return retval
    End Function

#End Region

End Class
