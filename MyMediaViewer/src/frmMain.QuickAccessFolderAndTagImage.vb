' Routes the main form's quick-access folder menu commands to the matching action, using the
' selected folder path as the target. Copy and capture commands first fill the process-files list,
' then walk it to copy each file into the target folder with collision renaming, then invalidate
' that folder's cache entries. Tag image commands run from doGlobalSelectTagImage through
' updateTagImage to getTagCategoryFromGlobalCollection, which turns the uncategorized or recent
' pseudo-categories into a real category and may ask the user for one. Several commands hand the
' path to other forms through a dialog's Tag property before calling them, so that property must
' be set first.
Imports System.IO
Imports Microsoft.Win32
Imports HtmlAgilityPack

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Declarations"

#End Region


#Region "user-defined folder operations"

    ''' <summary>
    ''' The command code comes from the Tag of the sender's owner through late binding, so the
    ''' sender must expose an owner whose Tag converts to Integer. The function returns True
    ''' whatever the outcome.
    ''' </summary>
    Public Function doQAFolderClickEvent(sender As Object, e As EventArgs, path As String) As Boolean
        Dim cmd As Integer = sender.owner.tag
        ' The literal path "SETTINGS" forces the settings command whatever the owner's Tag holds,
        ' so no folder path is involved.
        If path = "SETTINGS" Then
            cmd = ezfpQuickAccessFolder.Settings
        End If

        Select Case cmd

            Case ezfpQuickAccessFolder.Customize

                ' The target folder is stored in OFDSelectMedia.Tag rather than passed as an
                ' argument, and it is set just before the call.
                OFDSelectMedia.Tag = path
                doFolderCategoryMenuOption(EZFPFolderCategoryMenu.updatefoldercategoryimage)

            Case ezfpQuickAccessFolder.CopyImage, _
                 ezfpQuickAccessFolder.CaptureImage

                Dim msg As String = ""

                showCursor(1)
                ' Clearing the list first limits the copy loop below to the files queued by this
                ' command.
                frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

                Select Case cmd

                    Case ezfpQuickAccessFolder.CopyImage
                        displayStatus("Copying images to: " & path, False, -1, False)

                        ' A multi-selection in tblPictures takes precedence, and gPicture is the
                        ' fallback. If neither is present, the list stays empty, totalCount stays
                        ' 0 and no message text is built.
                        If getSelectedImages_Count() > 0 Then
                            For Each oMedia In tblPictures.FindAll(Function(x) x.selected)
                                ' The source path is fullpath and filename joined directly, so
                                ' fullpath carries its own trailing separator.
                                frmEZFPProcessFiles.doAddFileToList(oMedia.fullpath & oMedia.filename, EZFP_ImageBox.ComboItems.FileOperation.Copy, oMedia.ID)
                            Next
                        ElseIf gPicture <> "" Then
                            frmEZFPProcessFiles.doAddFileToList(gPicture, EZFP_ImageBox.ComboItems.FileOperation.Copy, "")
                        End If

                    Case ezfpQuickAccessFolder.CaptureImage

                        ' After the capture, the file at captureImageFile is moved to a unique
                        ' name with ".jpg" appended before it is queued like any other image.
                        frmMaxPic.doCaptureImage()
                        Dim outImageFile As String = createUniqueFilename(splitFileAndPath(captureImageFile, True), False) & ".jpg"
                        File.Move(captureImageFile, outImageFile)

                        frmEZFPProcessFiles.doAddFileToList(outImageFile, EZFP_ImageBox.ComboItems.FileOperation.Copy, "")
                End Select

                ' copy files from here
                Dim totalCount As Integer = 0
                Dim showCustomMsg As Boolean = True

                ' Each row holds the source folder in SubItems(1) and the file name in
                ' SubItems(2). Rows whose folder matches the target path, ignoring case, are
                ' skipped, so an image is never copied into its own folder. The target is joined
                ' by plain concatenation, so path must end with a separator.
                For Each lvwProcessItem In frmEZFPProcessFiles.lvwProcessFiles.Items
                    If String.Compare(CStr(lvwProcessItem.SubItems(1).text), path, StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                        Dim newImageName As String = ""
                        ' The original extension is kept so renamed copies keep the source's file
                        ' type.
                        Dim ext As String = IO.Path.GetExtension(lvwProcessItem.SubItems(1).text & lvwProcessItem.SubItems(2).text)

                        newImageName = lvwProcessItem.SubItems(2).text
                        ' A cropped image does not keep its name. It gets a fresh unique ".jpg"
                        ' name inside the target folder.
                        If (lvwProcessItem.SubItems(1).text & lvwProcessItem.SubItems(2).text).Equals(cropImageFile) Then
                            newImageName = splitFileAndPath(createUniqueFilename(path, False) & ".jpg", False)
                        End If

                        If File.Exists(path & newImageName) Then
                            Dim suffix As Integer = 0
                            ' For example, if "cat.jpg" exists, the loop tries "cat - Copy
                            ' (1).jpg", then "cat - Copy (2).jpg", until a name is free. The base
                            ' name always comes from the source file, even when the cropped-image
                            ' rename above was applied.
                            While File.Exists(path & newImageName)
                                suffix += 1
                                newImageName = IO.Path.GetFileNameWithoutExtension(lvwProcessItem.SubItems(1).text & lvwProcessItem.SubItems(2).text) & " - Copy (" & suffix & ")" & ext
                            End While
                        End If

                        ' After the loop above the target name is free, so this mainly checks that
                        ' the source still exists. And evaluates both sides. totalCount grows
                        ' before the copy itself runs.
                        If File.Exists(lvwProcessItem.SubItems(1).text & lvwProcessItem.SubItems(2).text) And Not File.Exists(path & newImageName) Then
                            totalCount += 1
                            Try
                                ' A non-empty SubItems(3) triggers a per-item message and
                                ' suppresses the summary message later. The empty Catch lets the
                                ' copy go ahead even if reading that sub-item fails.
                                If lvwProcessItem.SubItems(3).text.ToString.Length > 0 Then
                                    showCustomMsg = False
                                    doShowEZFPInformationMsg("Image copied", ezfpInformationMessageLength.info, True, lvwProcessItem.SubItems(3).text, False, False)
                                End If
                            Catch ex As Exception
                            End Try
                            File.Copy(lvwProcessItem.SubItems(1).text & lvwProcessItem.SubItems(2).text, path & newImageName)
                        End If
                    End If
                Next

                If totalCount > 0 Then
                    ' The message is built only when something was copied, for example a count of
                    ' 3 gives "Images copied" and 1 gives "Image copied". Otherwise msg stays
                    ' empty.
                    msg = "Image" & If(totalCount > 1, "s", "") & " copied"
                    doRefreshQuickAccessFolder(path)
                End If

                Select Case cmd

                    Case ezfpQuickAccessFolder.CopyImage
                        ' display message
                        displayStatus("", False, -1, False)
                        If showCustomMsg Then
                            ' The summary appears only when no row produced its own message in the
                            ' loop.
                            doShowEZFPInfoMessage(msg, WebBrowser2, False, "", False, False)
                        End If

                    Case ezfpQuickAccessFolder.CaptureImage
                        ' For a capture, the overlay is shown even when msg is empty because
                        ' nothing was copied.
                        frmMaxPic.OverlayMessage(msg)

                End Select
                ' This undoes the busy cursor set by showCursor(1) at the start of the branch.
                showCursor(False)

            Case ezfpQuickAccessFolder.CustomVideoThumbnail

                OFDSelectMedia.Tag = path
                doSelectCustomVideoThumbnailFromFile()

            Case ezfpQuickAccessFolder.CaptureScreenshot

                ' Nothing happens without a current movie name. The output name is the target path
                ' plus the movie's base name, made unique and then length-limited. ".jpg" is
                ' appended only after ensureFileNameLength, so the limit is applied to the name
                ' without the extension.
                If EZFPGlobalMovieName <> "" Then
                    frmEmbeddedWMP.doGlobalShowEZFPPlayerMessage("Saving...")

                    Dim outFile As String = path & System.IO.Path.GetFileNameWithoutExtension(EZFPGlobalMovieName)
                    outFile = createUniqueFilename(outFile, False)
                    outFile = ensureFileNameLength(outFile)
                    outFile &= ".jpg"
                    frmEmbeddedWMP.doSaveScreenshot(ezfpScreenshotDestination.savefile, outFile)
                    doRefreshQuickAccessFolder(path)

                    frmEmbeddedWMP.doGlobalShowEZFPPlayerMessage("Image saved")
                End If

            Case ezfpQuickAccessFolder.addtotag            ' add image to tag category
                ' The target folder travels through SelectTagImageDialog.Tag for both tag
                ' commands. The global variant passes processAllSelected = True, so every selected
                ' tag category is updated.
                frmSettings.SelectTagImageDialog.Tag = path
                frmSettings.doSelectTagImage("")

            Case ezfpQuickAccessFolder.globaladdtotag
                frmSettings.SelectTagImageDialog.Tag = path
                doGlobalSelectTagImage("", "", False, True)

            Case ezfpQuickAccessFolder.addtoanimatedgif
                frmClipCreator.setAnimatedGIFFolder(path)


            Case ezfpQuickAccessFolder.addimagetopicturebox
                frmEZFPMessageBox.SelectImageDialog.Tag = path
                frmEZFPMessageBox.doSelectMediaArtImage()

            Case ezfpQuickAccessFolder.convertimages           ' convert images from here --
                frmVideoTools.setGIFFolder(path)

            ' This branch is also reached whenever path is "SETTINGS", through the override at the
            ' top.
            Case ezfpQuickAccessFolder.Settings
                frmEZFPEditSettings.initMe(10, "")
        End Select

        Return True
    End Function

    ''' <summary>
    ''' The image comes from infile when it is non-blank, otherwise from the settings form's
    ''' selected tag image. newtagcategory is ByRef and ends up holding the category of the last tag
    ''' processed. The current media type decides whether the video or image tag collections are
    ''' used.
    ''' </summary>
    Public Sub doGlobalSelectTagImage(Optional infile As String = "", Optional ByRef newtagcategory As String = "", Optional clearImage As Boolean = False, Optional processAllSelected As Boolean = False)
        Dim selFile As String = ""
        If infile.Trim.Length > 0 Then
            selFile = infile
        Else
            selFile = frmSettings.getSelectedTagImage()
        End If

        If processAllSelected Then
            For Each tagrow In If(mediaType = ezfpMediaType.Video, g_selectedVideoTagCategories, g_selectedImageTagCategories)
                updateTagImage(selFile, tagrow, newtagcategory, clearImage)
            Next
        Else
            updateTagImage(selFile, If(mediaType = ezfpMediaType.Video, currentVideoTagPosition, currentImageTagPosition), newtagcategory, clearImage)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless selFile names an existing file, and this holds even when clearImage is
    ''' set. It resolves the real category for the tag at the given position, then either stores a
    ''' new tag image or picks a placeholder graphic. It updates the category thumbnail only if the
    ''' resulting file exists.
    ''' </summary>
    Private Sub updateTagImage(selFile As String, _currentTagPosition As Integer, Optional ByRef newtagcategory As String = "", Optional clearImage As Boolean = False)
        If selFile.Trim.Length > 0 Then
            If IO.File.Exists(selFile) Then
                With If(mediaType = ezfpMediaType.Video, g_VideoTagCategory, g_ImageTagCategory)
                    ' The tag text at the position is passed as the tag, so the uncategorized or
                    ' recent pseudo-categories can be resolved and the user may be prompted. An
                    ' empty result skips everything.
                    Dim SelCategory As String = getTagCategoryFromGlobalCollection(mediaType, .Item(_currentTagPosition), True)
                    If SelCategory.Trim.Length > 0 Then
                        newtagcategory = SelCategory
                        ' The thumbnail key is the tag text after stripCharacters, while the
                        ' unmodified tag text is also passed to the update call.
                        Dim key As String = stripCharacters(.Item(_currentTagPosition))
                        Dim outImageFile As String = ""
                        If Not clearImage Then
                            outImageFile = frmSettings.doAddNewTagImage(SelCategory, .Item(_currentTagPosition), selFile)
                            ' doAddNewTagImage returns only a file name, and the full path is
                            ' built under the tag image folder's category subfolder. An empty
                            ' return leaves outImageFile empty, so the existence check below skips
                            ' the update.
                            If outImageFile.Trim.Length > 0 Then
                                outImageFile = LocalAppTagImageFolder & "\" & SelCategory & "\" & outImageFile
                            End If
                        Else
                            ' Cast categories get the person placeholder when cleared, and all
                            ' other categories get the empty-tag placeholder.
                            If isTagCategoryCast(SelCategory) Then
                                outImageFile = IO.Path.Combine(LocalAppDataFolder, "graphics\person.png")
                            Else
                                outImageFile = IO.Path.Combine(LocalAppDataFolder, "graphics\empty-tag.png")
                            End If
                        End If

                        If IO.File.Exists(outImageFile) Then
                            doUpdateCategoryFolderThumbnail(2, key, outImageFile, .Item(_currentTagPosition))
                        End If
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the tag category for the given media type. Without _intagcategory, it takes item 1
    ''' of the media type's tag category collection and passes it through
    ''' doParseAssignmentAndTagCategory, discarding the assignment part.
    ''' </summary>
    Public Function getTagCategoryFromGlobalCollection(mtype As Integer, Optional tag As String = "", Optional findRealCategory As Boolean = True, Optional skipPromptForCategoryAssignment As Boolean = False, Optional _intagcategory As String = "") As String
        Dim outTagCategory As String = ""

        ' get tag category
        If _intagcategory.Length = 0 Then

            outTagCategory = If(mtype = ezfpMediaType.Video, g_VideoTagCategory(1), g_ImageTagCategory(1))
            Dim assignment As String = ""
            doParseAssignmentAndTagCategory(assignment, outTagCategory)
        Else
            outTagCategory = _intagcategory
        End If

        If findRealCategory Then
            ' Only the uncategorized and recent pseudo-categories are replaced, and only when a
            ' tag is given. The tag's own category is looked up first. If none is found and
            ' prompting is allowed, the user picks one, the tag is added to it, and the tag
            ' description and tag information are refreshed. A cancelled prompt returns an empty
            ' string.
            Select Case outTagCategory
                Case EZFP_UNCATEGORIZED_TAGS, EZFP_RECENT_TAGS
                    If tag.Trim.Length > 0 Then
                        outTagCategory = getTagCategoryFromTag(tag)
                        If outTagCategory.Trim.Length = 0 AndAlso Not skipPromptForCategoryAssignment Then
                            outTagCategory = doGlobalSelectNewTagCategory("", "<b>" & tag & "</b> needs to be assigned to a tag category before an image can be selected." & vbCrLf & vbCrLf & "Assign category:")
                            If outTagCategory.Length > 0 Then
                                If addNewTagValueToCategory(tag, outTagCategory, True, False) Then
                                    frmSettings.doUpdateTagDescription(EZFP_UNCATEGORIZED_TAGS, outTagCategory, tag, tag)
                                    updateTagInformation(True)
                                End If
                            End If
                        End If
                    End If
            End Select
        End If
        ' Angle brackets are stripped from the result, for example "<Recent>" becomes "Recent".
        Return outTagCategory.Replace("<", "").Replace(">", "")
    End Function

    Private Sub doRefreshQuickAccessFolder(path As String)
        ' The category is found by a recursive path lookup for images. Only when a name is found
        ' are the folder and its category removed from the caches, and an unknown path leaves the
        ' caches untouched.
        Dim sCategory As String = getCategoryNameById(getCategoryIdByPathRecurse(path, ezfpMediaType.Image))
        If sCategory.Trim.Length > 0 Then
            removeImageFolderFromCache(path)
            delImageCategoryFromCache(sCategory)
        End If
    End Sub

    ''' <summary>
    ''' A prompt appears only for more than one item. For example, _total = 3 and _type "videos"
    ''' asks "Update the thumbnail for the 3 selected videos?", and answering No returns False. A
    ''' single item proceeds without a prompt.
    ''' </summary>
    Private Function doUpdateThumbnailProcess(_total As Integer, _type As String) As Boolean
        Dim retval As Boolean = True

        If _total > 1 Then
            If frmEZFPMessageBox.showEZFPMsgBox("Update the thumbnail for the " & _total & " selected " & _type & "?", _
                                                 MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", _
                                                 False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                retval = False
            End If
        End If
        Return retval
    End Function

    ''' <summary>
    ''' The selection count gates the work, but the loop walks g_videoSelectedParams. Without
    ''' infile, a file dialog opens once per selected video, so each can get a different image, and
    ''' an empty choice skips only that video.
    ''' </summary>
    Private Sub doSelectCustomVideoThumbnailFromFile(Optional infile As String = "")
        If videogrid_getSelectedGridRowsCount() > 0 Then
            If doUpdateThumbnailProcess(videogrid_getSelectedGridRowsCount(), "videos") Then
                For index As Integer = 0 To g_videoSelectedParams.Count - 1
                    With g_videoSelectedParams.Item(g_videoSelectedParams.Keys(index))
                        Dim videopath As String = ""
                        If infile.Trim.Length > 0 Then
                            videopath = infile
                        Else
                            videopath = doShowMediaSelectDialog(mediaTypes.Image, "Select custom video thumbnail", False, Nothing)
                        End If

                        If videopath <> "" Then
                            doUpdateVideoThumbnailWithLocalImage(.fullpath & .filename, videopath, .ID, False)
                        End If
                    End With
                Next
            End If
        End If
    End Sub

    Private Sub FromFileToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FromFileToolStripMenuItem1.Click
        doSelectCustomVideoThumbnailFromFile()
    End Sub

    Private Sub CreateThumbnailSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateThumbnailSheetToolStripMenuItem.Click
        doCreateCustomVideoThumbnail()
    End Sub

    Private Sub RemakeThumbnailToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles RemakeThumbnailToolStripMenuItem1.Click
        doFolderCategoryMenuOption(ezfpFolderCategoryMenu.makefoldercategoryimage)
    End Sub

    ''' <summary>
    ''' A locked feature shows doMessages and stops. Otherwise only the first entry of the current
    ''' media info is used. Command 1 adds a favorite for either media type, and command 2 adds an
    ''' image folder to quick access. Any other value does nothing.
    ''' </summary>
    Public Sub doFolderCommand(cmd As Integer)
        If gFeatureLocked Then
            doMessages()
            Exit Sub
        End If

        ' Any exception ends the command and shows a message.
        Try
            Select Case mediaType
                Case ezfpMediaType.Video
                    Dim path As String = EZFPCurrentMediaInfo_Videos.Values(0).path
                    Dim category As String = EZFPCurrentMediaInfo_Videos.Values(0).category
                    If path.Trim.Length > 0 Then
                        Select Case cmd

                            Case 1      ' add to favorites
                                Dim folderCache As List(Of ezfpCategoryPathNode) = gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList(category)
                                ' When the category has exactly one cached folder and it is this
                                ' one, the favorite is stored under the category name plus
                                ' EZFP_CATEGORY, for both path and category, instead of the folder
                                ' path.
                                If folderCache.Count = 1 AndAlso folderCache(0).path = path Then
                                    path = category & EZFP_CATEGORY
                                    category = category & EZFP_CATEGORY
                                End If
                                doToggleFavoriteFolderDB(path, category, "", False, True)
                                doShowEZFPInfoMessage("Folder added to favorites", WebBrowser1, False, "", False, False)

                        End Select
                    End If
                Case ezfpMediaType.Image
                    ' path
                    Dim path As String = EZFPCurrentMediaInfo_Images.Values(0).path
                    Dim category As String = getCategoryNameById(EZFPCurrentMediaInfo_Images.Values(0).categoryid)

                    ' if path isn't empty, do action
                    If path.Trim.Length > 0 Then
                        Select Case cmd

                            Case 1
                                Dim folderCache As List(Of ezfpCategoryPathNode) = gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList(category)
                                If folderCache.Count = 1 AndAlso folderCache(0).path = path Then
                                    path = category & EZFP_CATEGORY
                                    category = category & EZFP_CATEGORY
                                End If
                                doToggleFavoriteFolderDB(path, category, "", False, True)
                                doShowEZFPInfoMessage("Folder added to favorites", WebBrowser2, False, "", False, False)

                            Case 2      ' add to quick access
                                ' The folder is set through the shared ezfpQuickAccessImageFolder
                                ' field, because the toggle call takes only a flag.
                                ezfpQuickAccessImageFolder = path
                                doToggleQuickAccessImageFolder(True)

                        End Select
                    End If

            End Select

        Catch ex As Exception
            ' The failure message goes to the browser of the current media type: WebBrowser1 for
            ' video and WebBrowser2 otherwise.
            doShowEZFPInfoMessage("Folder command failed", If(mediaType = ezfpMediaType.Video, WebBrowser1, WebBrowser2), False, "", False, False)
        End Try
    End Sub

    Private Sub ReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportsToolStripMenuItem.Click
        ' The same feature lock gate as doFolderCommand applies before the report opens.
        If gFeatureLocked Then
            doMessages()
            Exit Sub
        End If
        frmUpdateInfo.doInitMe(frmUpdateInfo.EZFPUpdateInfoAction.transcoderesults, Me, 0, False)
    End Sub

    Private Sub OpenDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenDatabaseToolStripMenuItem.Click
        doOpenDBFile(True)
    End Sub

#Region "Open-Security"

    Private Sub SecurityToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SecurityToolStripMenuItem1.Click
        displaySettings(6, Me)
    End Sub

    Private Sub UpdateFolderPathsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateFolderPathsToolStripMenuItem.Click

        displaySettings(13, Me)

    End Sub

    Private Sub FileMaintenanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileMaintenanceToolStripMenuItem.Click

        displaySettings(12, Me)

    End Sub

#End Region

    Private Sub CopyVideoToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyVideoToClipboardToolStripMenuItem.Click
        doCopyCutVideo(ezfpFileOperations.copy)
    End Sub

    Private Sub CutVideoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutVideoToolStripMenuItem.Click
        doCopyCutVideo(ezfpFileOperations.cut)
    End Sub

    Private Sub PasteVideoFromClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteVideoFromClipboardToolStripMenuItem.Click
        doPasteVideoFromClipboard(False)
    End Sub


    ''' <summary>
    ''' Acts only when a video is marked as on the clipboard. It removes the cut highlight in the
    ''' way the current view shows it: a class on items for page views 1 and 2, and grid cell styles
    ''' for view 3. Other views run no script. Both the image and video clipboard flags are then
    ''' reset.
    ''' </summary>
    Private Sub doCancelClipboardVideoCutOperation()
        If EZFPHasClipboardVideo > 0 Then
            Select Case videoPageView
                Case 1, 2
                    execJSScript(WebBrowser1, "$('.videoitem').removeClass('ezfp-cut');", False)
                Case 3
                    execJSScript(WebBrowser1, "grid.removeCellCssStyles(""ezfp-cutgridrow"");", False)
            End Select
            EZFPHasClipboardImage = 0
            EZFPHasClipboardVideo = 0
        End If
    End Sub

#End Region


End Class
