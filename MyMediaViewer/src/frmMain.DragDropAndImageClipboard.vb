Imports MyMediaViewer.frmMain
Imports System.ComponentModel
Imports MyMediaViewer.EZFP_Webbrowser
Imports MyMediaViewer.TransparentPanel
Imports System.IO
Imports System.Security.Permissions
Imports MyMediaViewer.module2
Imports System.Text
Imports MyMediaViewer.myFuncs
Imports RenreTec.myAppFuncs
Imports MyMediaViewer.functions
Imports MyMediaViewer.browserViews
Imports HtmlAgilityPack

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    Private components As System.ComponentModel.IContainer

#Region "DragDrop"

    Private Sub doImportMultipleVideoFiles(ByRef Files() As String, isCopy As Boolean)
        ' Files = file paths to import
        If IsNothing(Files) Then Exit Sub

        Dim hasImportedfiles As Boolean = False
        Dim newCurrentMovie As String = ""
        colImportErrors.Clear()
        For i As Integer = 0 To Files.Length - 1
            If isFileVideo(Files(i)) Then
                ' Only files that pass isFileVideo are processed, and others are skipped without
                ' an error. One success is enough to trigger the refresh below.
                If doCopyMoveMedia(Files(i), True, True, isCopy, If(isCopy, ezfpFileOperations.copy, ezfpFileOperations.move), newCurrentMovie) Then hasImportedfiles = True
            End If
        Next
        showEZFPMessage(1)
        If hasImportedfiles Then
            ' Background checks are suppressed only for the duration of the refresh and turned
            ' back on afterwards. The file system watcher is disabled before the refresh and is
            ' not re-enabled in this method.
            gEZFP_NoBackgroundCheck = True
            disableContentFileSystemWatcher()
            Select Case iVideoPage
                Case 2 'killfiles page
                    doRefreshCurrentVideoPage(False)
                Case Else
                    Dim nms As New Collection
                    nms.Add(newCurrentMovie)
                    refreshNewMovies(True, nms, "", False)
            End Select
            gEZFP_NoBackgroundCheck = False
        End If
    End Sub

    Private Function allowDragDrop(showmsg As Boolean) As Boolean
        ' drag/drop of media requires IE9 or later
        If IEVersion < 9 Then
            If showmsg Then
                frmEZFPMessageBox.showEZFPMsgBox("Your system is missing components to allow Drag/Drop functionality." & vbCrLf & vbCrLf & "Use the <b>Add</b> menu instead to add files or download media via URL.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If

            Return False
        End If

        Return True
    End Function

    Private Sub pnlImageFolderDragDropTarget_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnlImageFolderDragDropTarget.DragEnter
        ' The message is shown on DragEnter only, because the DragDrop handlers pass False so the
        ' user is not told twice.
        If allowDragDrop(True) Then
            ' Files, link objects and plain text are accepted. With none of these present, the
            ' effect is left unchanged.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Or e.Data.GetDataPresent("UniformResourceLocator") Or e.Data.GetDataPresent(DataFormats.Text) Then
                execJSScript(WebBrowser2, "$('div.ezfpdropoverlay').css('display','inline'); ", False)
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    execJSScript(WebBrowser2, "$('#ezfpdroptargeticon').removeClass('glyphicon-save-file').addClass('glyphicon-folder-open'); ", False)
                    ' KeyState is a bit mask: 1 is the left mouse button and 8 is Ctrl, so 9 means
                    ' a left-button drag with only Ctrl held. Any other combination, such as
                    ' Ctrl+Shift (13) or a right-button drag, falls to Move.
                    If e.KeyState = 9 Then
                        ' do a copy
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                Else
                    execJSScript(WebBrowser2, "$('#ezfpdroptargeticon').removeClass('glyphicon-folder-open').addClass('glyphicon-save-file'); ", False)
                    ' For links and text the target offers every effect.
                    e.Effect = DragDropEffects.All
                End If
            End If
        Else
            ' all drop effects are disabled
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Releasing the mouse over the target also ends the drag state and hides the overlay, which
    ''' covers drags that finish without a drop.
    ''' </summary>
    Private Sub pnlImageFolderDragDropTarget_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlImageFolderDragDropTarget.MouseUp
        doEndDragDropProcess(3)
    End Sub

    Private Sub pnlImageFolderDragDropTarget_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnlImageFolderDragDropTarget.DragDrop
        If allowDragDrop(False) Then
            ' Tag is converted to Boolean, so it must be Nothing or hold a value convertible to
            ' Boolean. Nothing counts as False and shows the single-folder message. Tag is read
            ' before doEndDragDropProcess runs.
            Dim b As Boolean = pnlImageFolderDragDropTarget.Tag
            doEndDragDropProcess(3)
            If b Then
                If e.Data.GetDataPresent("UniformResourceLocator") Or e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    ' Nothing is imported here. The dropped data object and the copy flag are only
                    ' stored, with ezfpHasData set, for later processing.
                    With _ezfpClipboardObject
                        .ezfpClipboardIDataObjectType = mediaTypes.picture
                        .ezfpClipboardIDataObject = e.Data
                        .ezfpHasData = True
                        ' The mouse button is already up when DragDrop fires, so Ctrl alone reads
                        ' as 8, not the 9 tested in DragEnter. Ctrl together with any other key
                        ' stores isCopy as False.
                        If e.KeyState = 8 Then
                            .isCopy = True
                        Else
                            .isCopy = False
                        End If
                    End With
                End If
            Else
                frmEZFPMessageBox.showEZFPMsgBox("You must be viewing a single folder to drag/drop media", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    Private Sub pnlVideoFolderDragDropTarget_DragDrop(sender As Object, e As DragEventArgs) Handles pnlVideoFolderDragDropTarget.DragDrop
        If allowDragDrop(False) Then
            Dim b As Boolean = pnlVideoFolderDragDropTarget.Tag
            doEndDragDropProcess(2)
            If b Then
                If e.Data.GetDataPresent("UniformResourceLocator") Or e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    With _ezfpClipboardObject
                        .ezfpClipboardIDataObjectType = mediaTypes.movie
                        .ezfpClipboardIDataObject = e.Data
                        .ezfpHasData = True
                        ' The button is released at drop time, so Ctrl alone is 8 here, not 9.
                        If e.KeyState = 8 Then
                            .isCopy = True
                        Else
                            .isCopy = False
                        End If
                    End With
                End If
            Else
                frmEZFPMessageBox.showEZFPMsgBox("You must be viewing a single folder to drag/drop media", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    Private Sub pnlVideoFolderDragDropTarget_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnlVideoFolderDragDropTarget.DragEnter
        If allowDragDrop(True) Then
            If e.Data.GetDataPresent(DataFormats.FileDrop) Or e.Data.GetDataPresent("UniformResourceLocator") Or e.Data.GetDataPresent(DataFormats.Text) Then
                execJSScript(WebBrowser1, "$('div.ezfpdropoverlay').css('display','inline'); ", False)
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    execJSScript(WebBrowser1, "$('#ezfpdroptargeticon').removeClass('glyphicon-save-file').addClass('glyphicon-folder-open'); ", False)
                    ' Same mask test as the image target: 9 is the left button plus Ctrl only, and
                    ' everything else shows Move.
                    If e.KeyState = 9 Then
                        ' do a copy
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                Else
                    execJSScript(WebBrowser1, "$('#ezfpdroptargeticon').removeClass('glyphicon-folder-open').addClass('glyphicon-save-file'); ", False)
                    e.Effect = DragDropEffects.All
                End If
            End If
        Else
            ' all drop effects are disabled
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub pnlVideoFolderDragDropTarget_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlVideoFolderDragDropTarget.MouseUp
        doEndDragDropProcess(2)
    End Sub

    Private Sub doEndDragDropProcess(mtype As Integer)
        ' 2/18 = video drop target, 3 = image drop target
        Select Case mtype
            Case 2, 18
                toggleFolderDropTarget(pnlVideoFolderDragDropTarget, False, False)
                execJSScript(WebBrowser1, "$('div.ezfpdropoverlay').css('display','none'); ", False)
            Case 3
                toggleFolderDropTarget(pnlImageFolderDragDropTarget, False, False)
                execJSScript(WebBrowser2, "$('div.ezfpdropoverlay').css('display','none'); ", False)
        End Select
    End Sub

#End Region

#Region "EZFP Clipboard"

    Private Sub doCutImageToClipboard()
        doCopyCutImage(ezfpFileOperations.cut)
    End Sub

    Private Sub doCopyImageToClipboard()
        doCopyCutImage(ezfpFileOperations.copy)
    End Sub

    Private Sub doCancelClipboardImageCutOperation()
        ' Marks are removed only when the internal count is above zero, and both counts are reset
        ' together.
        If EZFPHasClipboardImage > 0 Then
            Select Case imagePageView
                Case 1, 2
                    ' Views 1 and 2 mark cut images with a CSS class on the thumbnail container.
                    ' View 3 is a grid and uses a named cell-style set instead.
                    execJSScript(WebBrowser2, "$('.ezfp-hover-image-container').removeClass('ezfp-cut');", False)
                Case 3
                    execJSScript(WebBrowser2, "grid.removeCellCssStyles(""ezfp-cutgridrow"");", False)
            End Select
            EZFPHasClipboardImage = 0
            EZFPHasClipboardVideo = 0
        End If
    End Sub

    Private Sub doCopyCutImage(fileOperation As ezfpFileOperations)
        ' this routine copies selected image file(s) to EZFP clipboard and system clipboard for use with other applications
        ' used to cut/copy image file(s)
        Try
            If getSelectedImages_Count() <= 0 Then Exit Sub 'no images selected so nothing to do

            showCursor(1)

            ' also need to reset cut files from previous cut
            doCancelClipboardImageCutOperation()
            ' doCancelClipboardImageCutOperation resets these only when the image count is above
            ' zero; here they are cleared unconditionally.
            EZFPHasClipboardImage = 0
            EZFPHasClipboardVideo = 0

            ' reset clipboard file object
            Dim ezfpSelImages As New EZFPClipboardMediaFiles(ezfpMediaType.picture, CInt(fileOperation))
            ' For a cut in grid view, the script is built up in one string and run once after the
            ' loop.
            Dim sb As New StringBuilder
            If fileOperation = ezfpFileOperations.cut Then
                Select Case imagePageView
                    Case 3
                        sb.Append("var obj={};")
                End Select
            End If

            ' Selected entries whose files are missing on disk are skipped without a message.
            For Each pic As pictures In tblPictures.FindAll(Function(p) p.selected = True)
                If System.IO.File.Exists(pic.fullpath & pic.filename) Then
                    Try
                        ' create new clipboard object
                        Dim rowId As Integer = pic.ID
                        Dim newFileObj As New EZFPClipboardMediaFiles.mediafile With {.ID = rowId, .fullpath = pic.fullpath, .filename = pic.filename}

                        ' place file in clipboard object so that a delete can be performed later without needing to call to clipboard
                        ' which may contain something else than the actual file(s) as the clipboard can be replaced by other applications
                        ezfpSelImages.mediafiles.Add(newFileObj)
                        ' Only files that still exist on disk are counted, so the clipboard is set
                        ' at the end only when at least one exists.
                        EZFPHasClipboardImage += 1

                        Select Case fileOperation
                            Case ezfpFileOperations.copy
                                doShowEZFPInformationMsg("Image copied", 1, True, pic.ID, False, False)
                            Case ezfpFileOperations.cut
                                ' add javascript command to set cut image class
                                Select Case imagePageView
                                    Case 1, 2
                                        ' The container element id is the picture ID followed by
                                        ' "_td".
                                        execJSScript(WebBrowser2, "$('#" & newFileObj.ID & "_td').addClass('ezfp-cut');", False)
                                    Case 3
                                        ' The grid style key is the row's index in tblPictures,
                                        ' not its ID, so this relies on the grid rows being in
                                        ' tblPictures order. Example: selected rows at indexes 0
                                        ' and 4 with columns a and b give
                                        ' "obj[0]={a:"ezfp-cut",b:"ezfp-cut"};obj[4]={a:"ezfp-cut",b:"ezfp-cut"};".
                                        Dim colindex As Integer = tblPictures.FindIndex(Function(p) p.ID = rowId)
                                        sb.Append("obj[" & colindex & "]={")
                                        For ci As Integer = 0 To g_pictureGridColumnParams.Count - 1
                                            If ci > 0 Then sb.Append(",")
                                            sb.Append(g_pictureGridColumnParams.Values(ci).columnId & ":""ezfp-cut""")
                                        Next
                                        sb.Append("};")
                                End Select
                        End Select

                    Catch ex As Exception
                        ' not critical if we can't get an image name
                    End Try
                End If
            Next

            ' done getting clipboard image(s)
            ' show cut images
            Select Case fileOperation
                Case ezfpFileOperations.cut
                    Select Case imagePageView
                        Case 3
                            ' One setCellCssStyles call applies all marks. The key
                            ' "ezfp-cutgridrow" must match the one removed in
                            ' doCancelClipboardImageCutOperation.
                            sb.Append("grid.setCellCssStyles(""ezfp-cutgridrow"", obj);")
                            execJSScript(WebBrowser2, sb.ToString, False)
                    End Select
            End Select

            ' create clipboard object so data can be pasted externally
            If EZFPHasClipboardImage > 0 Then
                Dim clipDataObj As DataFormats.Format = DataFormats.GetFormat("EZFPClipboardMedia")
                ' The file list goes out under the custom "EZFPClipboardMedia" format only, and it
                ' replaces whatever the clipboard held. Because no image, file drop list or text
                ' is present, a later paste in this form reaches the last branch of
                ' doPasteImageFromClipboard.
                Clipboard.SetDataObject(New DataObject(clipDataObj.Name, ezfpSelImages))
            End If

            showCursor(0)

        Catch ex As Exception
            showCursor(0)
            doCancelClipboardImageCutOperation()
            frmEZFPMessageBox.showEZFPMsgBox("Unable to place the selected image(s) on the clipboard." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
    End Sub

    Private Function getEZFPClipboardMedia() As EZFPClipboardMediaFiles
        Dim clipDataObj As DataFormats.Format = DataFormats.GetFormat("EZFPClipboardMedia")
        Dim iData As IDataObject = Clipboard.GetDataObject
        Dim selectedFiles As EZFPClipboardMediaFiles = Nothing
        Try
            ' A missing format gives Nothing. Any exception from reading or casting also gives
            ' Nothing, so callers only need the IsNothing check.
            selectedFiles = CType(iData.GetData(clipDataObj.Name), EZFPClipboardMediaFiles)
        Catch ex As Exception
            Return Nothing
        End Try
        Return selectedFiles
    End Function

    Private Function doesClipboadHaveAnActualImage() As Boolean
        If Clipboard.ContainsImage Or EZFPHasClipboardImage = 1 Then
            Return True
        ElseIf Clipboard.ContainsText Then
            If LCase(Clipboard.GetText).StartsWith("http") Then Return True
        Else
            Return False
        End If
    End Function

    Private Function doesClipboardHaveImages() As Integer
        ' return value: 0=no image in cliboard: 1=one or more images; 2=more than one image
        ' uses internal class clipboard to store and report if images have been placed (cut/copy) to clipboard
        ' windows clipboard flags can be modified by external applications

        Dim isimageinclipboard As Integer = 0

        Try
            ' Text is checked first, so any text that is not an http link returns 0 without
            ' looking at images, file lists or the internal count. The test is case-insensitive
            ' and also matches https.
            If Clipboard.ContainsText Then
                ' check if url format
                If LCase(Clipboard.GetText).StartsWith("http") Then isimageinclipboard = 1
            ElseIf Clipboard.ContainsImage Then
                isimageinclipboard = 1
            ElseIf Clipboard.ContainsFileDropList Then
                ' A file drop list always reports 2, whatever its length.
                isimageinclipboard = 2
            ElseIf EZFPHasClipboardImage > 0 Then
                If EZFPHasClipboardImage = 1 Then
                    isimageinclipboard = 1
                Else
                    isimageinclipboard = 2
                End If
            End If
        Catch ex As Exception
            'do nothing
        End Try
        Return isimageinclipboard
    End Function

    Private Sub doClipboardPasteImage(ByRef myAppHasFocus As Boolean)
        ' gets a clipboard image and pastes it as an image to EZFP the reason is a paste (in either other applications or from EZFP to itself) can change the state of the EZFP image to look like it was cut which is confusing
        If Not myAppHasFocus Then
            Try
                ' This runs only while the app does not have focus. A single copied file is turned
                ' into a real clipboard image so other programs can paste it, while cut operations
                ' and multi-file copies stay in the custom format. The count is zeroed first, so a
                ' later paste here no longer takes the internal-list branch.
                If EZFPHasClipboardImage > 0 Then
                    Dim ezfpselimages As EZFPClipboardMediaFiles = getEZFPClipboardMedia()

                    If Not IsNothing(ezfpselimages) Then
                        ' check that only one image is in the clipboard object and that operation was copy
                        If ezfpselimages.mediafiles.Count = 1 And ezfpselimages.operation = ezfpFileOperations.copy Then
                            ' reset clipboardimage
                            EZFPHasClipboardImage = 0

                            ' this is only done for one image, not more than one
                            CopyImageFileToClipboard(ezfpselimages.mediafiles.Item(0).fullpath & ezfpselimages.mediafiles.Item(0).filename)
                        End If
                    End If
                End If

            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Function PasteImageToMediaArt() As Boolean
        ' used in frmEZFPMessageBox. use to check if something is in the clipboard to paste into media art dlg
        ' will return False if no image found, True if an image is found
        Dim imagePasted As Boolean = False
        ' The checks run in order: a bitmap, then a file drop list, then the internal list. The
        ' first match is loaded into pbMediaArtPasteImage.
        If Clipboard.ContainsImage Then
            ' get the image and clone it 
            frmEZFPMessageBox.pbMediaArtPasteImage.Image = CType(Clipboard.GetImage.Clone, Image)
            imagePasted = True
        ElseIf Clipboard.ContainsFileDropList Then
            ' Only the first path that exists on disk is loaded, and the rest are ignored. The
            ' internal list below follows the same rule.
            For Each imagePath As String In Clipboard.GetFileDropList
                If System.IO.File.Exists(imagePath) Then
                    With frmEZFPMessageBox.pbMediaArtPasteImage
                        picboximagefromstream(imagePath, .Image)
                    End With
                    imagePasted = True
                    Exit For
                End If
            Next
        ElseIf EZFPHasClipboardImage > 0 Then
            Try
                Dim ezfpselimages As EZFPClipboardMediaFiles = getEZFPClipboardMedia()
                If Not IsNothing(ezfpselimages) Then
                    For Each clipfile As EZFPClipboardMediaFiles.mediafile In ezfpselimages.mediafiles
                        If System.IO.File.Exists(clipfile.fullpath & clipfile.filename) Then
                            With frmEZFPMessageBox.pbMediaArtPasteImage
                                picboximagefromstream(clipfile.fullpath & clipfile.filename, .Image)
                            End With
                            imagePasted = True
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
        Return imagePasted
    End Function

    Private Sub doPasteImageFromClipboard(Optional noReload As Boolean = False)
        ' attempts to paste image(s) from EZFP clipboard or from windows clipboard
        ' will paste whatever is in the windows clipboard as a file (image from other apps or files in a folders)
        If Not bViewingImageFavorites Then
            Dim ezfpFileOperationType As ezfpFileOperations
            Dim pastedImageCount As Integer = 0
            Dim newImgFolderPath As String = ""

            ' With zero or several current folders the user picks the target. Cancelling leaves
            ' the path empty, and the paste does nothing.
            If EZFPCurrentMediaInfo_Images.Count <> 1 Then
                frmFolderBrowser.myHeaderMessage = "Select a target folder. Use the dropdown to select from current image folders." & vbCrLf
                frmFolderBrowser.allowComboSelection = True
                frmFolderBrowser.useCurrentFolders = True
                If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
                    newImgFolderPath = frmFolderBrowser.txtSelectedFolder.Text
                End If
            Else
                ' only allow a safe paste if the current image folder is the only folder selected or all the selected folders
                ' then paste to the only folder
                newImgFolderPath = EZFPCurrentMediaInfo_Images.Values(0).path
            End If

            ' now get clipboard image and paste
            If newImgFolderPath.Trim.Length > 0 Then
                If Directory.Exists(newImgFolderPath) Then
                    newImgFolderPath = addSlash(newImgFolderPath)
                    displayStatus("Pasting image(s)...", False, -1, False)
                    Dim isImagePasted As Boolean = False

                    ' paste the clipboard image to new image path target folder
                    If Clipboard.ContainsImage Then
                        ' remove the ezfp memory clipboard image so that cut thumbnails are no longer marked
                        EZFPHasClipboardImage = 0
                        ' get the image from the clipboard and save it
                        Using imgPaste As Bitmap = CType(Clipboard.GetImage, Bitmap)
                            Dim jgpEncoder As System.Drawing.Imaging.ImageCodecInfo = getEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
                            Using myEncoderParameters As New Imaging.EncoderParameters(1)
                                myEncoderParameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, 100L)
                                Try
                                    ' save image using new unique file path name
                                    g_NewImageFile = createUniqueFilename(newImgFolderPath, False) & ".jpg"
                                    imgPaste.Save(g_NewImageFile, jgpEncoder, myEncoderParameters)
                                    g_NewImageFile = Path.GetFileName(g_NewImageFile)
                                    isImagePasted = True
                                Catch ex As Exception
                                    ' a paste may not be successful, do nothing
                                End Try
                            End Using
                        End Using

                        ' paste the FileDropList to image path target folder
                    ElseIf Clipboard.ContainsFileDropList Then
                        ' remove the ezfp memory clipboard image so that cut thumbnails are no longer marked
                        EZFPHasClipboardImage = 0
                        ezfpFileOperationType = ezfpFileOperations.copy
                        ' This counts the whole list; each entry that fails to copy below is taken
                        ' off again. Files from the list are always copied, never moved.
                        pastedImageCount = Clipboard.GetFileDropList.Count
                        For Each fileName As String In Clipboard.GetFileDropList
                            Try
                                Dim newFilebPath As String = newImgFolderPath & Path.GetFileName(fileName)
                                newFilebPath = ensureUniqueDownloadFileName(newFilebPath, False)
                                If processMediaFile(fileName, newFilebPath, ezfpFileOperations.copy, "Copying: " & Path.GetFileName(fileName), False, False) Then
                                    isImagePasted = True
                                Else
                                    pastedImageCount -= 1
                                End If
                            Catch ex As Exception
                                pastedImageCount -= 1
                                ' a paste may not be successful, do nothing, an example may be if the file is locked by another process
                            End Try
                        Next

                    ElseIf Clipboard.ContainsText Then
                        ' check if url format
                        If LCase(Clipboard.GetText).StartsWith("http") Then
                            ' isImagePasted stays False on this path, so no stats refresh, reload
                            ' or notification follows.
                            doCopyMoveMedia(Clipboard.GetText, False, False, False, ezfpFileOperations.move, "")
                        End If
                    Else
                        ' check if it's in ezfp memory clipboard and it's an image only (cut/copy from EZFP)
                        If EZFPHasClipboardImage > 0 Then
                            Try
                                Dim ezfpclipboardselimages As EZFPClipboardMediaFiles = getEZFPClipboardMedia()

                                If Not IsNothing(ezfpclipboardselimages) Then
                                    Select Case ezfpclipboardselimages.operation
                                        Case ezfpFileOperations.copy
                                            ezfpFileOperationType = ezfpFileOperations.copy
                                            pastedImageCount = ezfpclipboardselimages.mediafiles.Count
                                            For Each imageFile As EZFPClipboardMediaFiles.mediafile In ezfpclipboardselimages.mediafiles
                                                ' get the new file path
                                                Dim newFilebPath As String = newImgFolderPath & Path.GetFileName(imageFile.fullpath & imageFile.filename)
                                                newFilebPath = ensureUniqueDownloadFileName(newFilebPath, False)
                                                deepCopyMediaById(imageFile.ID, imageFile.fullpath, imageFile.filename, newFilebPath, mediaTypes.picture)
                                                isImagePasted = True
                                            Next
                                        Case ezfpFileOperations.cut
                                            ' if clipboard had cut images then move the images
                                            ezfpFileOperationType = ezfpFileOperations.cut
                                            pastedImageCount = ezfpclipboardselimages.mediafiles.Count
                                            isImagePasted = False
                                            ' get category name and category id from new path
                                            Dim newCatName As String = doGetCategoryFromMediaPath(newImgFolderPath, ezfpMediaType.picture)
                                            Dim newcatid As Integer = getCategoryIdByName(newCatName, ezfpMediaType.picture)
                                            ' Cut images are moved only into a folder with a real
                                            ' category. Favorites, quick access or a blank
                                            ' category leave the files where they are, and nothing
                                            ' is reported.
                                            If Not newCatName.Equals(EZFP_FAVORITE_FOLDERS) And Not newCatName.Equals(EZFP_QUICKACCESS_FOLDERS) And Not newCatName.Trim.Equals("") Then
                                                ' add the cut files to the process files list
                                                frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
                                                For Each imageFile As EZFPClipboardMediaFiles.mediafile In ezfpclipboardselimages.mediafiles
                                                    frmEZFPProcessFiles.doAddFileToList((imageFile.fullpath & imageFile.filename), 1, imageFile.ID)
                                                Next

                                                ' start the file process
                                                initFileMoveProcess(newCatName, newcatid, ezfpMediaType.picture, newImgFolderPath, ezfpFileOperations.cut, noReload)
                                                ' The clipboard is cleared so the same cut list
                                                ' cannot be pasted a second time after the files
                                                ' have moved. Exit Sub skips the status reset and
                                                ' stats below.
                                                EZFPHasClipboardImage = 0
                                                Clipboard.Clear()
                                                Exit Sub
                                            End If
                                    End Select
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    displayStatus("", False, -1, False)
                    ' get stats for all files
                    If isImagePasted Then
                        getMediaContentStats(metadataCriteriaType.All)
                        If Not noReload Then doAutoRefreshNewImages()
                        If pastedImageCount > 0 Then frmNotification.ShowNotification("Processing Complete", If(pastedImageCount = 1, "1 file ", CStr(pastedImageCount) & " files ") & If(ezfpFileOperationType = ezfpFileOperations.copy, "copied", "moved"), True)
                    End If
                End If
            End If
        Else
            frmEZFPMessageBox.showEZFPMsgBox("Can't paste to image favorites", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

#End Region

End Class
