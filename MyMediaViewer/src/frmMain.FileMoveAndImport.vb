' Moves and imports media files for the main form, and also pins folders to quick access and
' refreshes category or folder thumbnails. A move starts when a FileMoveObject is handed to
' bgwFileMove. DoWork moves each listed file and updates its database rows. Along the way it
' reports coded percentages that ProgressChanged turns into status text or image-page actions. It
' then returns the same object, and RunWorkerCompleted turns its counters and error text into
' notifications and reloads. processMediaFile does the copy or move itself, and the drop handlers
' route dropped files or folders into library paths or categories.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Management
Imports System.ComponentModel

Imports Shell32
Imports ExpTreeLib

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Interop"

    Const SEE_MASK_INVOKEIDLIST As Int32 = &HC
#End Region

    ''' <summary>
    ''' Pins or unpins the current image folder (ezfpQuickAccessImageFolder). The in-memory
    ''' dictionary and the qa_imagefolders table change together, and getQAImageFolders reloads
    ''' afterwards. With addOnly set, the folder can only be pinned, never removed.
    ''' </summary>
    Public Sub doToggleQuickAccessImageFolder(Optional ByVal addOnly As Boolean = False)
        ' Demo mode blocks the change completely, including the final reload.
        If gEZFP_IsDemoMode Then
            showEZFPDemoModeMessage()
            Exit Sub
        End If
        ' A folder is removed only when it is already pinned and addOnly is False. An
        ' already-pinned folder with addOnly True falls through to the Else branch and only shows
        ' the pinned message.
        If ezfpQuickAccessImageFolders.ContainsKey(ezfpQuickAccessImageFolder) And Not addOnly Then
            ezfpQuickAccessImageFolders.Remove(ezfpQuickAccessImageFolder)
            ExecSQL("DELETE qa_imagefolders WHERE path = {0}", New Object() {ezfpQuickAccessImageFolder})
            doShowEZFPInfoMessage("Folder unpinned from quick access", WebBrowser2, False, "", False, False)
        Else
            ' This guard stops a second insert when the folder was already pinned but the Else
            ' branch was reached through addOnly.
            If Not ezfpQuickAccessImageFolders.ContainsKey(ezfpQuickAccessImageFolder) Then
                insertFolderAsQuickAccess(ezfpQuickAccessImageFolder)
            End If
            doShowEZFPInfoMessage("Folder pinned to quick access", WebBrowser2, False, "", False, False)
        End If
        ' Reloading after either branch keeps the dictionary in step with the stored list.
        getQAImageFolders()
    End Sub

    ''' <summary>
    ''' Rebuilds and publishes the thumbnail for a category (isCategory True) or a folder. With an
    ''' empty inthumb, a new thumbnail is rendered by remakePicThumbnail and its file name is looked
    ''' up; otherwise inthumb is used as given. The name, prefixed with ezfpImageThumbFolder, goes
    ''' to doUpdateCategoryFolderThumbnail with kind 0 for categories and 1 for folders, unless
    ''' bypassWebUpdate is set.
    ''' </summary>
    Public Sub updateCategoryFolderThumbnail(ByRef isCategory As Boolean, ByRef category As String, Optional ByVal inthumb As String = "", Optional categoryid As Integer = -1, Optional inpath As String = "", Optional bypassWebUpdate As Boolean = False)
        Dim compareVal = True
        Dim channelName As String = ""
        Dim channelThumb As String = ""
        ' An empty inpath means the current folder is used.
        Dim curfolder As String = If(inpath.Length > 0, inpath, currentFolderName)

        ' Matching the Boolean against compareVal (True) works as an If/Else: True takes the
        ' category branch.
        Select Case isCategory
            Case compareVal
                ' A categoryid of -1 means the caller gave none, so it is resolved from the
                ' category name for the current mediaType.
                If categoryid = -1 Then categoryid = getCategoryIdByName(category, mediaType)
                channelName = stripCharacters(category)
                If inthumb.Length = 0 Then
                    remakePicThumbnail(category, "")
                    ' The thumbnail key combines ezfpDBID and the category id. For example,
                    ' ezfpDBID 3 and category 12 give "category_thumb_3_12".
                    channelThumb = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & categoryid, False)
                Else
                    channelThumb = inthumb
                End If
                If Not bypassWebUpdate Then doUpdateCategoryFolderThumbnail(0, channelName, ezfpImageThumbFolder & channelThumb, "")
            Case Else
                ' The stripped folder path serves both as the channel name and as the suffix of
                ' the folder thumbnail key.
                channelName = stripCharacters(curfolder)
                Dim getThumbType As String = ""

                ' Only video and pictures set a prefix. For any other media type getThumbType
                ' stays empty, so the key is just the channel name.
                Select Case mediaType
                    Case mediaTypes.video
                        getThumbType = "folder_vthumb_"
                    Case mediaTypes.pictures
                        getThumbType = "folder_thumb_"
                End Select

                If inthumb.Length = 0 Then
                    remakePicThumbnail("", curfolder)
                    channelThumb = getCategoryFolderThumbnail(getThumbType & channelName, False)
                Else
                    channelThumb = inthumb
                End If
                If Not bypassWebUpdate Then doUpdateCategoryFolderThumbnail(1, channelName, ezfpImageThumbFolder & channelThumb, curfolder)
        End Select
    End Sub


    ''' <summary>
    ''' Both option buttons pass False to the shared video option handler.
    ''' </summary>
    Private Sub optVidOptions6_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optVidOptions6.CheckedChanged
        handleVidOptionSelect(optVidOptions6, False)
    End Sub

    Private Sub optVidOptions7_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optVidOptions7.CheckedChanged
        handleVidOptionSelect(optVidOptions7, False)
    End Sub

    ''' <summary>
    ''' These three menu items map to numbered actions of doFolderCategoryMenuOption: 12 moves a
    ''' folder to another category, 14 updates its path and 15 removes it from its category.
    ''' </summary>
    Private Sub MoveFolderToDifferentCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveFolderToDifferentCategoryToolStripMenuItem.Click
        doFolderCategoryMenuOption(12)
    End Sub

    Private Sub UpdatePathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdatePathToolStripMenuItem.Click
        doFolderCategoryMenuOption(14)
    End Sub

    Private Sub RemoveFolderFromCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFolderFromCategoryToolStripMenuItem.Click
        doFolderCategoryMenuOption(15)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each mediaObject is handled in order inside its own Try, so one
    ''' failing file adds a line to moveerrors and the batch continues. i numbers the items for the
    ''' progress text and j is the copy-suffix counter. Paths are joined by plain concatenation, so
    ''' fullpath and moveDirectory are expected to end with a separator.
    ''' </summary>
    Private Sub bgwFileMove_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwFileMove.DoWork
        Dim i As Integer = 0
        Dim j As Integer
        Dim filemoveobj As FileMoveObject = CType(e.Argument, FileMoveObject)
        ' The flag stays set for the whole batch. It is cleared at the end here and again in
        ' RunWorkerCompleted.
        gEZFP_NoBackgroundCheck = True

        Try
            Select Case filemoveobj.mtype
                Case mediaTypes.video
                    For Each m As FileMoveObject.mediaObject In filemoveobj.mediaCollection
                        Try
                            i += 1
                            ' Source and target directories are compared without regard to case. A
                            ' file already in the target directory is reported rather than moved.
                            If Not LCase(m.fullpath).Equals(LCase(filemoveobj.moveDirectory)) Then
                                Dim gFPTarget As String = ""
                                Dim bbypass As Boolean = True
                                ' With renameIfFileExists, a name clash is resolved by first
                                ' renaming the file in its source folder to a free "- Copy (n)"
                                ' name, so the move that follows lands under a unique name.
                                If filemoveobj.renameIfFileExists Then
                                    Dim gExtension As String = System.IO.Path.GetExtension(m.fullpath & m.filename)
                                    gFPTarget = m.filename
                                    If System.IO.File.Exists(filemoveobj.moveDirectory & gFPTarget) Then
                                        j = 0
                                        ' Both folders are checked because the rename happens in
                                        ' the source folder and the move in the destination. For
                                        ' example, with "clip.mp4" and "clip - Copy (1).mp4" both
                                        ' at the destination, the loop ends at "clip - Copy
                                        ' (2).mp4".
                                        While System.IO.File.Exists(filemoveobj.moveDirectory & gFPTarget) Or System.IO.File.Exists(m.fullpath & gFPTarget)
                                            j += 1
                                            gFPTarget = System.IO.Path.GetFileNameWithoutExtension(m.fullpath & m.filename) & " - Copy (" & j & ")" & gExtension
                                        End While
                                        If Not gFPTarget.Equals(m.filename) Then
                                            ' The video rename helper takes old and new names
                                            ' without extension, plus the extension on its own.
                                            ' Updating m.filename afterwards makes the move below
                                            ' use the new name.
                                            doEZFPRenameVideo(m.fullpath,
                                                                System.IO.Path.GetFileNameWithoutExtension(m.fullpath & m.filename),
                                                                System.IO.Path.GetFileNameWithoutExtension(m.fullpath & gFPTarget), gExtension, m.ID, False, False)
                                            m.filename = gFPTarget
                                        End If
                                    End If
                                    bbypass = True
                                Else
                                    ' Without renaming, a clash skips the file and records why.
                                    If System.IO.File.Exists(filemoveobj.moveDirectory & m.filename) Then
                                        filemoveobj.moveerrors += "Destination folder already contains: " & m.filename & vbCrLf
                                        bbypass = False
                                    End If
                                End If
                                If bbypass Then
                                    Dim bmoved As Boolean = False
                                    ' Both existence checks run again here. A missing source or a
                                    ' remaining clash leaves bmoved False, which leads to "Unable
                                    ' to move" below.
                                    If System.IO.File.Exists(m.fullpath & m.filename) And Not System.IO.File.Exists(filemoveobj.moveDirectory & m.filename) Then
                                        ' The thumbnail entry is pointed at the new path before
                                        ' the file moves.
                                        g_VideoThumbnailTools.updateThumbnailVideoname(m.fullpath & m.filename, filemoveobj.moveDirectory & m.filename)
                                        ' Names longer than 30 characters are shortened to their
                                        ' first 25 plus "...". A 40-character name therefore shows
                                        ' as 28 characters.
                                        Dim msgdisplay As String = "Moving (" & i & " of " & filemoveobj.mediaCollection.Count & ") '" & If(m.filename.Length > 30, m.filename.Substring(0, 25) & "...", m.filename) & "'"

                                        ' On the same drive root a plain File.Move is used. Across
                                        ' roots, processMediaFile streams the file and reports
                                        ' byte progress as percentages from 1 to 100.
                                        If LCase(System.IO.Path.GetPathRoot(m.fullpath & m.filename)).Equals(LCase(System.IO.Path.GetPathRoot(filemoveobj.moveDirectory & m.filename))) Then
                                            'Same root drive - use simple move (fast)
                                            doUpdateMyTaskbarProgress(True, i, filemoveobj.mediaCollection.Count, msgdisplay)
                                            ' Percentage 0 tells ProgressChanged to show plain
                                            ' status text without a progress value.
                                            bgwFileMove.ReportProgress(0, msgdisplay)
                                            System.IO.File.Move(m.fullpath & m.filename, filemoveobj.moveDirectory & m.filename)
                                            bmoved = True
                                        Else
                                            ' Both flags are True, so processMediaFile reports
                                            ' only through the worker and never touches the status
                                            ' bar directly.
                                            bmoved = processMediaFile(m.fullpath & m.filename, filemoveobj.moveDirectory & m.filename, ezfpFileOperations.move, msgdisplay, True, True)
                                        End If
                                    End If

                                    If bmoved Then
                                        ' The row is updated only after a successful move. This
                                        ' branch always writes categoryid, while the picture
                                        ' branch writes it only when it is above -1.
                                        ExecSQL("UPDATE movies SET fullpath = {0}, categoryid = {1} where ID = {2}", New Object() {filemoveobj.moveDirectory, filemoveobj.categoryid, m.ID})
                                        filemoveobj.totalMoved += 1
                                    Else
                                        filemoveobj.moveerrors += "Unable to move: " & m.filename & vbCrLf
                                    End If
                                End If
                            Else
                                filemoveobj.moveerrors += "Destination folder is the same: " & m.filename & vbCrLf
                            End If
                        Catch ex As Exception
                            filemoveobj.moveerrors += "Unable to move: " & m.filename & " - " & ex.Message & vbCrLf
                        End Try
                    Next
                ' The picture branch follows the video branch, with extra UI signals, keyword
                ' updates, and an exception in place of a false result.
                Case mediaTypes.pictures
                    For Each m As FileMoveObject.mediaObject In filemoveobj.mediaCollection

                        Try
                            i += 1
                            If Not LCase(m.fullpath).Equals(LCase(filemoveobj.moveDirectory)) Then
                                Dim gFPTarget As String = ""
                                Dim bbypass As Boolean = True
                                If filemoveobj.renameIfFileExists Then
                                    Dim gExtension As String = System.IO.Path.GetExtension(m.fullpath & m.filename)
                                    gFPTarget = m.filename
                                    If System.IO.File.Exists(filemoveobj.moveDirectory & gFPTarget) Then
                                        j = 0
                                        While System.IO.File.Exists(filemoveobj.moveDirectory & gFPTarget) Or System.IO.File.Exists(m.fullpath & gFPTarget)
                                            j += 1
                                            gFPTarget = System.IO.Path.GetFileNameWithoutExtension(m.fullpath & m.filename) & " - Copy (" & j & ")" & gExtension
                                        End While
                                        If Not gFPTarget.Equals(m.filename) Then
                                            ' Unlike the video helper, the image rename helper
                                            ' receives the old file name with its extension.
                                            doEZFPRenameImage(m.fullpath, m.filename,
                                                                System.IO.Path.GetFileNameWithoutExtension(m.fullpath & gFPTarget), gExtension, m.ID, False, False)
                                            m.filename = gFPTarget
                                        End If
                                    End If
                                    bbypass = True
                                Else
                                    If System.IO.File.Exists(filemoveobj.moveDirectory & m.filename) Then
                                        filemoveobj.moveerrors += "Destination folder already contains: " & m.filename & vbCrLf
                                        bbypass = False
                                    End If
                                End If
                                If bbypass Then
                                    ' If the source is missing or the destination exists, the item
                                    ' is passed over without counting it and without an error
                                    ' line.
                                    If System.IO.File.Exists(m.fullpath & m.filename) And Not System.IO.File.Exists(filemoveobj.moveDirectory & m.filename) Then
                                        ' Code 200 asks the UI thread to deselect this image
                                        ' before it is moved.
                                        bgwFileMove.ReportProgress(200, m.ID)
                                        Dim msgdisplay As String = "Moving (" & i & " of " & filemoveobj.mediaCollection.Count & ") '" & If(m.filename.Length > 30, m.filename.Substring(0, 25) & "...", m.filename) & "'"

                                        ' This is the same drive-root test as the video branch,
                                        ' here without lowercasing.
                                        If System.IO.Path.GetPathRoot(m.fullpath & m.filename).Equals(System.IO.Path.GetPathRoot(filemoveobj.moveDirectory & m.filename)) Then
                                            'Same root drive - use simple move (fast)
                                            doUpdateMyTaskbarProgress(True, i, filemoveobj.mediaCollection.Count, msgdisplay)
                                            bgwFileMove.ReportProgress(0, msgdisplay)
                                            System.IO.File.Move(m.fullpath & m.filename, filemoveobj.moveDirectory & m.filename)
                                        Else
                                            ' A failed stream move becomes an IOException. The
                                            ' Catch then records "the file was not moved", and the
                                            ' database updates below are skipped.
                                            If Not processMediaFile(m.fullpath & m.filename, filemoveobj.moveDirectory & m.filename, ezfpFileOperations.move, msgdisplay, True, True) Then Throw New System.IO.IOException("the file was not moved")
                                        End If

                                        ' A categoryid of -1 keeps the picture's existing category
                                        ' and changes only its folder.
                                        If filemoveobj.categoryid > -1 Then
                                            ExecSQL("UPDATE pictures SET fullpath = {0}, categoryid = {1} where ID = {2}", New Object() {filemoveobj.moveDirectory, filemoveobj.categoryid, m.ID})
                                        Else
                                            ExecSQL("UPDATE pictures SET fullpath = {0} where ID = {1}", New Object() {filemoveobj.moveDirectory, m.ID})
                                        End If
                                        ' The matching keyword row, found by picture type and
                                        ' remote id, gets the full new file path as its keyword
                                        ' and the folder as its fullpath.
                                        ExecSQL("UPDATE keyword SET keyword = {0}, fullpath = {1} where type = {2} AND remoteid = {3}", New Object() {filemoveobj.moveDirectory & m.filename, filemoveobj.moveDirectory, mediaTypes.picture, m.ID})

                                        ' Code 300 removes the moved image from the current
                                        ' display, but only when image refresh is allowed.
                                        If bEZFPAllowImageRefresh Then bgwFileMove.ReportProgress(300, m.ID)

                                        filemoveobj.totalMoved += 1
                                    End If
                                End If
                            Else
                                filemoveobj.moveerrors += "Destination folder is the same: " & m.filename & vbCrLf
                            End If
                        Catch ex As Exception
                            filemoveobj.moveerrors += "Unable to move: " & m.filename & " - " & ex.Message & vbCrLf
                        End Try
                    Next
            End Select
        Catch ex As Exception
        End Try
        ' This runs even after an outer exception, because the outer Catch absorbs it. The same
        ' object is always returned, so RunWorkerCompleted can read its counts and errors.
        gEZFP_NoBackgroundCheck = False
        e.Result = filemoveobj

    End Sub

    ''' <summary>
    ''' Runs on the UI thread and treats the percentage as a message code. 0 is status text alone. 1
    ''' to 100 is status with a progress value plus taskbar progress. 200 deselects the image whose
    ''' ID is in UserState, and 300 removes that image's element. Other values are ignored.
    ''' </summary>
    Private Sub bgwFileMove_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFileMove.ProgressChanged
        Select Case e.ProgressPercentage
            Case 0
                displayStatus(e.UserState.ToString, False, -1, False)
            Case 1 To 100
                displayStatus(e.UserState.ToString, False, e.ProgressPercentage, False)
                doUpdateMyTaskbarProgress(True, e.ProgressPercentage, 100, e.UserState.ToString)
            Case 200
                toggleSelectedImage_ByID(CInt(e.UserState), False)
            Case 300
                doRemoveImageElementFromDisplay(CInt(e.UserState))
        End Select
    End Sub

    ''' <summary>
    ''' First restores the form, cursor, status bar and taskbar, then summarises the batch by media
    ''' type using the returned FileMoveObject.
    ''' </summary>
    Private Sub bgwFileMove_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFileMove.RunWorkerCompleted
        Me.Enabled = True
        showCursor(0)
        displayStatus("", False, -1, False)
        gEZFP_NoBackgroundCheck = False
        doUpdateMyTaskbarProgress(False, 0, 0, "")
        Dim msgdisplay As String = ""
        Dim filemoveobj As FileMoveObject = CType(e.Result, FileMoveObject)

        Select Case filemoveobj.mtype
            Case mediaTypes.video
                If filemoveobj.totalMoved > 0 Then
                    ' The message is pluralised only above one: 1 gives "1 video moved" and 3
                    ' gives "3 videos moved".
                    g_EZFPMessage = filemoveobj.totalMoved & " video" & IIf(filemoveobj.totalMoved > 1, "s", "") & " moved"
                    frmNotification.ShowNotification("Processing Complete", g_EZFPMessage, True)
                End If
                ' noReload suppresses only the video reload. The notification and the error box
                ' still appear.
                If Not filemoveobj.noReload Then
                    doReloadVideoObject(True, True)
                End If
                If filemoveobj.moveerrors.Trim.Length > 0 Then frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", filemoveobj.moveerrors, False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Case mediaTypes.pictures
                ' The category cache is cleared before any picture refresh, so category data is
                ' rebuilt after categoryid changes.
                doClearCategoryCache()
                ' For a move with image refresh allowed, moved elements were already removed one
                ' by one through code 300, so only the recordset is refreshed. Otherwise the whole
                ' picture page is rebuilt.
                If bEZFPAllowImageRefresh And filemoveobj.operation = ezfpFileOperations.move Then
                    If Not filemoveobj.noReload Then
                        doRefreshPictureRecordset("")
                        If filemoveobj.totalMoved > 0 Then
                            msgdisplay = filemoveobj.totalMoved & " image" & IIf(filemoveobj.totalMoved > 1, "s", "") & " moved"
                            doShowEZFPInfoMessage(msgdisplay, WebBrowser2, False, "", False, False)
                            frmNotification.ShowNotification("Processing Complete", msgdisplay, True)
                        End If
                    End If
                Else
                    If Not filemoveobj.noReload Then
                        If filemoveobj.totalMoved > 0 Then
                            g_EZFPMessage = filemoveobj.totalMoved & " image" & IIf(filemoveobj.totalMoved > 1, "s", "") & " moved"
                            frmNotification.ShowNotification("Processing Complete", g_EZFPMessage, True)
                        End If
                        ' brefreshPicsPage is set before rebuildPicturePage runs.
                        brefreshPicsPage = True
                        rebuildPicturePage(-1, True)
                    End If
                End If
                If filemoveobj.moveerrors.Trim.Length > 0 Then frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", filemoveobj.moveerrors, False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)

                ' The settings flag is consumed once: it is reset, then the picture folders are
                ' reloaded.
                If frmSettings.picCatsUpdated Then
                    frmSettings.picCatsUpdated = False
                    refreshPicFolders()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Copies or moves inFile to outFile and returns True when outFile exists at the end. On the
    ''' same drive root it uses File.Copy or File.Move. Across roots it reads the source through a
    ''' FileWebRequest in chunks, writes to outFile and reports a percentage, and for a move it
    ''' deletes the source afterwards. Any exception returns False.
    ''' </summary>
    Private Function processMediaFile(ByVal inFile As String, ByVal outFile As String, ByVal _ezfpFileOperation As ezfpFileOperations, ByVal displayMsg As String,
                                      Optional bypassUpdateUI As Boolean = False, Optional updateBackgroundProgress As Boolean = False) As Boolean
        Dim success As Boolean = False

        Dim wRes As FileWebResponse
        Dim bytesRead As Integer
        ' A VB array bound is an upper index, so this buffer holds 1,048,577 bytes.
        Dim buffer(1024 * 1024) As Byte
        Dim readSoFar As Double = 0
        Dim progressPercentage As Integer
        Dim currentMsg As String = ""
        Dim newMsg As String = ""

        Try
            ' The status bar is touched directly only when neither bypass flag is set.
            If Not bypassUpdateUI And Not updateBackgroundProgress Then displayStatus("", False, 0, False)
            ' Any existing destination is deleted first, so Copy, Move and FileMode.Create do not
            ' hit an existing file.
            KillFiles(outFile, False)

            If LCase(System.IO.Path.GetPathRoot(inFile)).Equals(LCase(System.IO.Path.GetPathRoot(outFile))) Then
                ' The same-root path shows displayMsg once, with no percentage.
                displayStatus(displayMsg, False, -1, False)
                Select Case _ezfpFileOperation
                    Case ezfpFileOperations.copy
                        System.IO.File.Copy(inFile, outFile)
                    Case Else
                        Try
                            ' If Move is refused with UnauthorizedAccessException, the file is
                            ' copied and the undeletable source is logged; other failures leave
                            ' success False.
                            System.IO.File.Move(inFile, outFile)
                        Catch ex As UnauthorizedAccessException
                            success = True
                            System.IO.File.Copy(inFile, outFile)
                            unableToDeleteMediaFile(inFile)
                        Catch ex As Exception
                            success = False
                        End Try
                End Select
                ' The final result depends on whether the destination exists, which overrides the
                ' flags set in the Catch blocks above.
                If System.IO.File.Exists(outFile) Then success = True
            Else
                ' Opening the source as a file request exposes ContentLength, which the percentage
                ' uses.
                wRes = CType(CType(WebRequest.Create(inFile), FileWebRequest).GetResponse, FileWebResponse)
                Using fs As IO.Stream = wRes.GetResponseStream
                    Using destStream As New IO.FileStream(outFile, IO.FileMode.Create)
                        While True
                            bytesRead = fs.Read(buffer, 0, buffer.Length)
                            If bytesRead <= 0 Then Exit While
                            readSoFar += bytesRead
                            ' For example, 3 MB read of a 12 MB file gives 25.
                            progressPercentage = CInt((readSoFar / wRes.ContentLength) * 100)
                            newMsg = displayMsg & " - (" & progressPercentage & "%) " & convertNumbertoData(readSoFar) & " of " & convertNumbertoData(wRes.ContentLength)
                            ' A report is sent only when the text changes, which limits
                            ' ReportProgress and status calls.
                            If Not currentMsg = newMsg Then
                                currentMsg = newMsg
                                ' updateBackgroundProgress takes priority over bypassUpdateUI when
                                ' both are set.
                                If updateBackgroundProgress Then
                                    bgwFileMove.ReportProgress(progressPercentage, currentMsg)
                                ElseIf Not bypassUpdateUI Then
                                    displayStatus(currentMsg, False, progressPercentage, False)
                                End If
                            End If
                            destStream.Write(buffer, 0, bytesRead)
                        End While
                        destStream.Close()
                    End Using
                    fs.Close()
                End Using

                ' The source is deleted only once the destination exists. Refused access keeps
                ' success True and logs the file. Any other delete error makes the result False,
                ' although the copy remains.
                If System.IO.File.Exists(outFile) Then
                    success = True
                    If _ezfpFileOperation = ezfpFileOperations.move Then
                        If System.IO.File.Exists(inFile) Then
                            Try
                                Kill(inFile)
                            Catch ex As UnauthorizedAccessException
                                success = True
                                unableToDeleteMediaFile(inFile)
                            Catch ex As Exception
                                success = False
                            End Try
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            success = False
        End Try
        If Not bypassUpdateUI And Not updateBackgroundProgress Then displayStatus("", False, -1, False)
        Return success
    End Function

    ''' <summary>
    ''' Logs an import error only if the source still exists, meaning the move ended up as a copy.
    ''' </summary>
    Private Sub unableToDeleteMediaFile(ByRef inFile As String)
        If System.IO.File.Exists(inFile) Then doAddImportError("Administrator privileges required to move file. File was copied instead: ", inFile)
    End Sub

    ''' <summary>
    ''' mtype 2 shows the video drop panel and 3 the image drop panel; other values do nothing.
    ''' allowDragDrop is stored in the panel's Tag.
    ''' </summary>
    Public Sub doSetupDropTarget(ByVal mtype As Integer, ByVal allowDragDrop As Boolean)
        Select Case mtype
            Case 2
                toggleFolderDropTarget(pnlVideoFolderDragDropTarget, True, allowDragDrop)
            Case 3
                toggleFolderDropTarget(pnlImageFolderDragDropTarget, True, allowDragDrop)
        End Select
    End Sub

    ''' <summary>
    ''' Showing docks the panel to fill its parent and brings it to the front. Hiding undocks it and
    ''' resets Tag to False.
    ''' </summary>
    Private Sub toggleFolderDropTarget(ByRef _pnlFolderDragDropTarget As TransparentPanel, showtarget As Boolean, allowDragDrop As Boolean)
        If showtarget Then
            _pnlFolderDragDropTarget.Tag = allowDragDrop
            _pnlFolderDragDropTarget.Visible = True
            _pnlFolderDragDropTarget.Dock = DockStyle.Fill
            _pnlFolderDragDropTarget.BringToFront()
        Else
            _pnlFolderDragDropTarget.Tag = False
            _pnlFolderDragDropTarget.Visible = False
            _pnlFolderDragDropTarget.Dock = DockStyle.None
        End If
    End Sub

    ''' <summary>
    ''' Imports dropped image files through doCopyMoveMedia, copying or moving according to isCopy,
    ''' and skips files that are not images. colImportErrors is cleared first so showEZFPMessage(1)
    ''' reports only this batch. New images are refreshed only if at least one import succeeded.
    ''' </summary>
    Private Sub doImportMultipleImageFiles(ByRef Files() As String, ByVal isCopy As Boolean)
        If IsNothing(Files) Then Exit Sub
        Dim isMediaImported As Boolean = False
        Dim defCat As String = ""
        colImportErrors.Clear()

        For i = 0 To Files.Length - 1
            If isFileImage(Files(i)) Then
                If doCopyMoveMedia(Files(i), True, True, isCopy, If(isCopy, ezfpFileOperations.copy, ezfpFileOperations.move), defCat) Then isMediaImported = True
            End If
        Next
        showEZFPMessage(1)
        If isMediaImported Then doAutoRefreshNewImages()
    End Sub

    ''' <summary>
    ''' Returns True as soon as any entry is a directory. An exception, such as a missing path, ends
    ''' the scan and returns what was found so far.
    ''' </summary>
    Private Function isDropFolder(ByRef Files() As String) As Boolean
        Dim bisdrop As Boolean = False
        Try
            For i = 0 To Files.Length - 1
                If (System.IO.File.GetAttributes(Files(i)) And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                    bisdrop = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return bisdrop
    End Function
    ''' <summary>
    ''' Returns True if any entry is an existing file; directories do not count.
    ''' </summary>
    Private Function isDropFile(ByRef Files() As String) As Boolean
        Dim bisdrop As Boolean = False
        Try
            For i = 0 To Files.Length - 1
                If System.IO.File.Exists(Files(i)) Then
                    bisdrop = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return bisdrop
    End Function

    ''' <summary>
    ''' Registers dropped folders. On the folders page they are added as picture paths under the
    ''' current category, unless it is the favorites or quick-access list. On other pages each
    ''' folder becomes a new image category.
    ''' </summary>
    Private Sub doImportImageFolders(ByRef Files() As String)
        If IsNothing(Files) Then
        Else
            Dim isMediaImported As Boolean = False
            Dim defCat As String = ""
            Select Case iImagePage
                Case IMAGE_PAGE_FOLDERS
                    If Not IsNothing(currentinavData.category) Then
                        If Not currentinavData.category.Equals(EZFP_FAVORITE_FOLDERS) And Not currentinavData.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                            defCat = currentinavData.category
                        End If
                    End If
            End Select
            For i = 0 To Files.Length - 1
                Try
                    If (System.IO.File.GetAttributes(Files(i)) And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                        If System.IO.Directory.Exists(Files(i)) Then
                            Select Case iImagePage
                                Case IMAGE_PAGE_FOLDERS
                                    ' The third argument is False only for the index returned by
                                    ' frmSettings.getLastFolderIndex(Files) and True for every
                                    ' other folder.
                                    If frmSettings.doAddPicturePath(Files(i), defCat, IIf(i = frmSettings.getLastFolderIndex(Files), False, True), False) Then isMediaImported = True
                                Case Else
                                    ' A non-empty result from category creation counts as an
                                    ' import.
                                    If Not frmSettings.doCreateNewImageCategoryByFolder(Files(i), IIf(i = frmSettings.getLastFolderIndex(Files), False, True), defCat, False) = "" Then isMediaImported = True
                            End Select
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            ' The display refreshes only if something was imported. With a default category, that
            ' category's folders are shown; otherwise the category page event is raised.
            If isMediaImported Then
                Select Case iImagePage
                    Case IMAGE_PAGE_FOLDERS
                        refreshPicFolders()
                        doClearNavigationImageDataCache(False)
                        If defCat.Trim.Length > 0 Then
                            doShowImageLibraryFolders(defCat, "", 0, False, "", False)
                        Else
                            doRaiseImageCategoryPageEvent(False)
                        End If
                    Case Else
                        doImageFoldersUpdated(False, False, False)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Registers dropped folders as video library paths, under the current category when the video
    ''' page is 1 and that category is not favorites or quick access. Paths added successfully are
    ''' collected in al, keyed by path, and handed to doVideoFoldersUpdated.
    ''' </summary>
    Private Sub doImportVideoFolders(ByRef Files() As String)
        If Not IsNothing(Files) Then
            Dim al As New Collection
            Dim defCat As String = ""
            Select Case iVideoPage
                Case 1
                    If Not IsNothing(currentvnavData.category) Then
                        If Not currentvnavData.category.Equals(EZFP_FAVORITE_FOLDERS) And Not currentvnavData.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                            defCat = currentvnavData.category
                        End If
                    End If
            End Select
            For i = 0 To Files.Length - 1
                Try
                    If (System.IO.File.GetAttributes(Files(i)) And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                        If System.IO.Directory.Exists(Files(i)) Then
                            ' Collection.Add is keyed by path, so a path appearing twice in Files
                            ' makes Add throw after doAddMoviePath has run. The surrounding Try
                            ' absorbs that.
                            If frmSettings.doAddMoviePath(Files(i), defCat, IIf(i = frmSettings.getLastFolderIndex(Files), False, True), False, False) Then _
                                al.Add(Files(i), Files(i))
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            ' The refresh depends on the settings flag frmSettings.moviePathsUpdated, not on how
            ' many paths al holds.
            If frmSettings.moviePathsUpdated Then doVideoFoldersUpdated(True, False, "", al, False)
        End If
    End Sub

End Class
