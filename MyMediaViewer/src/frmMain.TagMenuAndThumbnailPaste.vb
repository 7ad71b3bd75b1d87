' Drives the main form's tag context menu and the clipboard paths that change tag images, custom
' video thumbnails and category or folder thumbnails. Every handler first reads mediaType to pick
' either the video or the image set of globals: the selected index list, the tag Collection, the
' current category index and the page-refresh event. The delete, move and remove-from-recent
' handlers turn the selected indexes into tag names and pass them to frmSettings routines, then
' raise the page event with -1 arguments to redraw. The paste handlers all go through
' PasteVideoThumbnailFromClipboard, which gets a file from doSaveClipboardImageToTempFile and
' sends it on according to the command it was given.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO
Imports [Shared] = SharpCompress.Common.Options
Imports System.Text
Imports MyMediaViewer.WebIDs
Imports MyMediaViewer.FormSnapProperties
Imports Newtonsoft.Json
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports mshtml
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' These menu items are declared WithEvents so the Handles clauses below can attach their Click
    ''' and Opening handlers.
    ''' </summary>
    Friend WithEvents RenameTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFromRecentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveTagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowTagInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Asks once for the whole selection, then deletes tags one at a time, so that each tag is
    ''' removed from the category it actually belongs to rather than from the category on screen.
    ''' </summary>
    Private Sub DeleteTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteTagToolStripMenuItem.Click

        Dim currTagCategory As String = ""
        ' Tag names are added with the name as their own key, and a VB Collection rejects a
        ' duplicate key, so each name may appear only once per fill.
        Dim g_TagCategoryList As New Collection()
        ' Becomes True if at least one per-tag delete succeeds, and that is enough to trigger the
        ' recent-list cleanup and the page refresh.
        Dim deleteSuccess As Boolean = False
        ' The same flag goes to the prompt and then to every global delete call below.
        Dim deleteAllDuplicates As Boolean = False

        Select Case mediaType
            Case EZFP_MEDIA_FILTER_TYPE.VIDEO

                ' At this point the list holds the whole selection, so the confirmation prompt can
                ' name every tag at once.
                g_TagCategoryList.Clear()
                For Each i In g_selectedVideoTagCategories
                    g_TagCategoryList.Add(g_VideoTagCategory(i), g_VideoTagCategory(i))
                Next

                If promptDeleteTag(g_TagCategoryList, deleteAllDuplicates) = MsgBoxResult.Yes Then

                    For Each i In g_selectedVideoTagCategories

                        ' The list is emptied on each pass so that each global delete receives
                        ' exactly one tag.
                        g_TagCategoryList.Clear()

                        ' Angle brackets are stripped so the category name is in its plain form;
                        ' an empty result means the tag was not found in any category.
                        currTagCategory = getTagCategoryFromGlobalCollection(EZFP_MEDIA_FILTER_TYPE.VIDEO, g_VideoTagCategory(i), True, True, "").Replace("<", "").Replace(">", "")
                        If currTagCategory.Trim.Length = 0 Then
                            ' If no owning category is found, the currently displayed tag category
                            ' is used instead.
                            currTagCategory = getTagCategoryByIdx(g_VideoTagCategoryidx).Replace("<", "").Replace(">", "")
                        End If

                        g_TagCategoryList.Add(g_VideoTagCategory(i), g_VideoTagCategory(i))

                        If frmSettings.doGlobalDeleteTagFromCategory(currTagCategory, g_TagCategoryList, True, deleteAllDuplicates) = True Then
                            deleteSuccess = True
                        End If

                    Next

                    ' The displayed category is read again without stripping, because the
                    ' recent-tags constant may be stored either with or without its angle
                    ' brackets.
                    If deleteSuccess = True Then
                        currTagCategory = getTagCategoryByIdx(g_VideoTagCategoryidx)
                        ' When the recent-tags list is being viewed, the tags are also removed
                        ' from that list and the recent-tag UI is rebuilt, so deleted tags do not
                        ' stay listed there.
                        If (currTagCategory.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) = True) Or (currTagCategory.Equals(EZFP_RECENT_TAGS) = True) Then
                            For Each i In g_selectedVideoTagCategories
                                frmSettings.doDeleteTagFromCategory(currTagCategory, g_VideoTagCategory(i), True)
                            Next
                            doGlobalRebuildRecentTagUIList()
                        End If

                        ' The arguments -1, -1, False, 0 are the same ones every handler in this
                        ' file uses to redraw the tag page after a change.
                        doRaiseVideoTagCategoryPageEvent(-1, -1, False, 0)

                    End If

                End If

            ' The image branch follows the video steps exactly, using the image selection, the
            ' image tag Collection and the image category index.
            Case EZFP_MEDIA_FILTER_TYPE.IMAGE

                g_TagCategoryList.Clear()
                For Each i In g_selectedImageTagCategories
                    g_TagCategoryList.Add(g_ImageTagCategory(i), g_ImageTagCategory(i))
                Next

                If promptDeleteTag(g_TagCategoryList, deleteAllDuplicates) = MsgBoxResult.Yes Then

                    For Each i In g_selectedImageTagCategories

                        g_TagCategoryList.Clear()

                        currTagCategory = getTagCategoryFromGlobalCollection(EZFP_MEDIA_FILTER_TYPE.IMAGE, g_ImageTagCategory(i), True, True, "").Replace("<", "").Replace(">", "")
                        If currTagCategory.Trim.Length = 0 Then
                            currTagCategory = getTagCategoryByIdx(g_ImageTagCategoryidx).Replace("<", "").Replace(">", "")
                        End If

                        g_TagCategoryList.Add(g_ImageTagCategory(i), g_ImageTagCategory(i))

                        If frmSettings.doGlobalDeleteTagFromCategory(currTagCategory, g_TagCategoryList, True, deleteAllDuplicates) = True Then
                            deleteSuccess = True
                        End If

                    Next

                    If deleteSuccess = True Then
                        currTagCategory = getTagCategoryByIdx(g_ImageTagCategoryidx)
                        If (currTagCategory.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) = True) Or (currTagCategory.Equals(EZFP_RECENT_TAGS) = True) Then
                            For Each i In g_selectedImageTagCategories
                                frmSettings.doDeleteTagFromCategory(currTagCategory, g_ImageTagCategory(i), True)
                            Next
                            doGlobalRebuildRecentTagUIList()
                        End If

                        doRaiseImageTagCategoryPageEvent(-1, -1, False, 0)

                    End If

                End If

        End Select
    End Sub

    Private Sub TagImageFromFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagImageFromFileToolStripMenuItem.Click
        ' Empty first argument: no preset file is given to the tag-image selection routine.
        doGlobalSelectTagImage("", "", False, True)
    End Sub

    Private Sub UrlToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UrlToolStripMenuItem1.Click
        ' An empty or blank result from the download routine means no image was obtained, and in
        ' that case nothing else happens.
        Dim imageURL = doGlobalDownloadURL("")
        If imageURL.Trim.Length > 0 Then
            doGlobalSelectTagImage(imageURL, "", False, True)
        End If
    End Sub

    Private Sub UrlToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles UrlToolStripMenuItem2.Click
        Dim imageURL = doGlobalDownloadURL("")
        If imageURL.Trim.Length > 0 Then
            ' Same download step as above, except that the result becomes the custom thumbnail of
            ' the current video.
            doSelectCustomVideoThumbnailFromFile(imageURL)
        End If
    End Sub

    ''' <summary>
    ''' Looks up entry tagcategoryidx in searchCrit and takes its element at index 1. The value
    ''' returned is currTagCategory as it stands after the parse call, not retCategory.
    ''' </summary>
    Public Function getTagCategoryByIdx(ByVal tagcategoryidx As Integer) As String
        Dim currTagCategory As String = searchCrit(tagcategoryidx)(1)
        Dim retCategory As String = ""
        doParseAssignmentAndTagCategory(retCategory, currTagCategory)
        Return currTagCategory
    End Function

    Private Sub PopupMenuTags_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupMenuTags.Opening
        Dim currTagCategory As String = ""
        ' The current category index is chosen by media type, just as in the Click handlers.
        currTagCategory = getTagCategoryByIdx(If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, g_VideoTagCategoryidx, g_ImageTagCategoryidx))

        ' Paste is offered only when the clipboard holds an image.
        Me.PasteFromClipboardToolStripMenuItem.Enabled = doesClipboadHaveAnActualImage()

        ' Inside the recent-tags view, tags can be removed from that list but cannot be moved,
        ' because moving needs a real source category.
        If (currTagCategory.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) = True) Or (currTagCategory.Equals(EZFP_RECENT_TAGS) = True) Then
            Me.RemoveFromRecentToolStripMenuItem.Visible = True
            Me.MoveTagsToolStripMenuItem.Enabled = False
            Me.RemoveFromRecentToolStripMenuItem.Text = "Remove from Recently Used"
        Else
            Me.MoveTagsToolStripMenuItem.Enabled = True
            Me.RemoveFromRecentToolStripMenuItem.Visible = False
        End If

        ' With exactly one tag selected, info and rename are enabled and the labels are singular.
        ' With zero or several, those items are disabled and the labels are plural; the thumbnail
        ' item stays enabled either way.
        Dim selectedTagCount As Integer = If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, g_selectedVideoTagCategories.Count, g_selectedImageTagCategories.Count)
        If selectedTagCount = 1 Then
            Me.ShowTagInfoToolStripMenuItem.Enabled = True
            Me.TagThumbnailToolStripMenuItem.Enabled = True
            Me.RenameTagToolStripMenuItem.Enabled = True
            Me.DeleteTagToolStripMenuItem.Text = "Delete tag"
            Me.MoveTagsToolStripMenuItem.Text = "Move tag to different tag category"
        Else
            Me.ShowTagInfoToolStripMenuItem.Enabled = False
            Me.TagThumbnailToolStripMenuItem.Enabled = True
            Me.RenameTagToolStripMenuItem.Enabled = False
            Me.DeleteTagToolStripMenuItem.Text = "Delete tags"
            Me.MoveTagsToolStripMenuItem.Text = "Move tags to different tag category"
        End If

    End Sub

    ''' <summary>
    ''' Removes only the recent-tags entries of the selected tags and leaves their real categories
    ''' alone. After that the recent list UI and the tag page are rebuilt.
    ''' </summary>
    Private Sub RemoveFromRecentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromRecentToolStripMenuItem.Click
        Select Case mediaType
            Case EZFP_MEDIA_FILTER_TYPE.VIDEO

                ' The prompt shows the tag name in bold when one tag is selected, otherwise the
                ' count; for example, 3 selected gives "Remove these 3 tags from Recently Used?".
                If frmEZFPMessageBox.showEZFPMsgBox("Remove " & If(g_selectedVideoTagCategories.Count = 1, "<b>" & g_VideoTagCategory(g_selectedVideoTagCategories(0)) & "</b>", "these " & g_selectedVideoTagCategories.Count & " tags") & " from Recently Used?", vbQuestion, vbYesNo, "Remove tag", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    For Each i In g_selectedVideoTagCategories
                        ' Here the bracketed recent-tags constant is passed as it is, whereas the
                        ' delete handler passes the form read from searchCrit.
                        frmSettings.doDeleteTagFromCategory(EZFP_RECENT_TAGS, g_VideoTagCategory(i), True)
                    Next
                    doGlobalRebuildRecentTagUIList()
                    doRaiseVideoTagCategoryPageEvent(-1, -1, False, 0)
                End If

            Case EZFP_MEDIA_FILTER_TYPE.IMAGE

                If frmEZFPMessageBox.showEZFPMsgBox("Remove " & If(g_selectedImageTagCategories.Count = 1, "<b>" & g_ImageTagCategory(g_selectedImageTagCategories(0)) & "</b>", "these " & g_selectedImageTagCategories.Count & " tags") & " from Recently Used?", vbQuestion, vbYesNo, "Remove tag", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    For Each i In g_selectedImageTagCategories
                        frmSettings.doDeleteTagFromCategory(EZFP_RECENT_TAGS, g_ImageTagCategory(i), True)
                    Next
                    doGlobalRebuildRecentTagUIList()
                    doRaiseImageTagCategoryPageEvent(-1, -1, False, 0)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Gathers the selected tag names, keyed by themselves, and lets frmSettings move them out of
    ''' the category on screen. Tag information is refreshed and the page redrawn only when the move
    ''' reports success.
    ''' </summary>
    Private Sub MoveTagsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveTagsToolStripMenuItem.Click

        'Getting ready to move a tag
        Dim g_TagCategoryList As New Collection()

        Select Case mediaType
            Case EZFP_MEDIA_FILTER_TYPE.VIDEO

                For Each i In g_selectedVideoTagCategories
                    g_TagCategoryList.Add(g_VideoTagCategory(i), g_VideoTagCategory(i))
                Next

                Dim currTagCategory As String = getTagCategoryByIdx(g_VideoTagCategoryidx)
                ' The final empty argument leaves the target category unset, for frmSettings to
                ' determine.
                If frmSettings.doGlobalMoveTagToNewCategory(currTagCategory, g_TagCategoryList, True, "") Then
                    updateTagInformation(True)
                    doRaiseVideoTagCategoryPageEvent(-1, -1, False, 0)
                End If

            Case EZFP_MEDIA_FILTER_TYPE.IMAGE

                For Each i In g_selectedImageTagCategories
                    g_TagCategoryList.Add(g_ImageTagCategory(i), g_ImageTagCategory(i))
                Next

                Dim currTagCategory As String = getTagCategoryByIdx(g_ImageTagCategoryidx)
                If frmSettings.doGlobalMoveTagToNewCategory(currTagCategory, g_TagCategoryList, True, "") Then
                    updateTagInformation(True)
                    doRaiseImageTagCategoryPageEvent(-1, -1, False, 0)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Opens the edit-cast dialog for a single tag and returns True only when that dialog closes
    ''' with OK. The tag image is taken from a custom tag image if one exists, otherwise from the
    ''' local cast image.
    ''' </summary>
    Public Function doShowTagInfo(ByVal tag As String, ByVal tagcategory As String, Optional ByVal _source As Integer = -1, Optional ByVal id As Integer = 0, Optional ByVal _IsCast As Boolean = False) As Boolean
        Dim bSuccess As Boolean = False
        Dim stagimage As String = ""

        ' Whatever the caller passed for _IsCast is replaced here by a value derived from the
        ' category.
        _IsCast = isTagCategoryCast(tagcategory)
        Dim cImageSource As Integer = -1
        ' cImageSource and stagimage are passed in to be filled; if stagimage is still blank
        ' afterwards, the local cast image is tried next.
        hasCustomTagImage(tag, "", "", "", False, cImageSource, stagimage, True, False, False)

        If stagimage.Trim.Length = 0 Then
            stagimage = getLocalTagCastImage(tag)
        End If

        ' The tag string is used twice, once for each of the two name fields, and "T" is passed as
        ' the final argument.
        Dim mdaEpisodeCast As New EZFPMediaArtData(id, 0, 0, 0, "", Nothing, tagcategory, tag, tag, "", "T")

        If IsNothing(mdaEpisodeCast) = False Then
            ' When the caller gives no source (-1), the source becomes 3 for a cast category and 4
            ' for any other, so a cast tag gets 3.
            frmEditCast.setMyMediaArtData(mdaEpisodeCast, stagimage, If(_source = -1, If(_IsCast = True, 3, 4), _source), _IsCast)
            ' An open tag-image window is closed before the modal dialog is shown.
            If frmTagImage.Visible Then
                frmTagImage.Close()
            End If
            If frmEditCast.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                bSuccess = True
            End If
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Shows info for the tag at the current position in the active media list. Any exception is
    ''' swallowed, and the status bar is cleared in every case.
    ''' </summary>
    Public Sub doShowTagInfoWrapper()
        Dim pos As Integer = If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, currentVideoTagPosition, currentImageTagPosition)
        Try
            ' A position of -1 means no current tag, and then no dialog is opened.
            If pos > -1 Then
                Dim currTagCategory As String = If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, g_VideoTagCategory(pos), g_ImageTagCategory(pos))
                ' If the tag belongs to no category, the uncategorized label is used as its
                ' category name.
                Dim currTagCategoryName As String = getTagCategoryFromGlobalCollection(mediaType, currTagCategory, True, True, "").Replace("<", "").Replace(">", "")
                If currTagCategoryName.Trim.Length = 0 Then
                    currTagCategoryName = EZFP_UNCATEGORIZED_TAGS
                End If
                ' The value from the tag Collection is passed as the tag itself, together with its
                ' resolved category name.
                doShowTagInfo(currTagCategory, currTagCategoryName, , , False)
            End If

        Catch ex As Exception

        End Try

        displayStatus("", False, -1, False)
    End Sub

    Private Sub ShowTagInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowTagInfoToolStripMenuItem.Click
        doShowTagInfoWrapper()
    End Sub

    ''' <summary>
    ''' Returns the path of a local image file made from the clipboard, or "" after telling the user
    ''' that no image was found. The sources are tried in a fixed order: first text that starts with
    ''' http, which is downloaded; then a clipboard bitmap, which is saved as a JPEG.
    ''' </summary>
    Public Function doSaveClipboardImageToTempFile() As String
        Dim fn As String = ""
        Try
            If Clipboard.ContainsText() AndAlso LCase(Clipboard.GetText).StartsWith("http") Then
                Dim tmpFn As String = ""
                tmpFn = doGlobalDownloadURL(Clipboard.GetText())
                ' The download is accepted only if it returned a path and that file exists on
                ' disk.
                If tmpFn.Trim.Length > 0 AndAlso File.Exists(tmpFn) Then
                    fn = tmpFn
                End If
            End If

            If fn.Length = 0 Then
                ' When the clipboard reports no image but EZFPHasClipboardImage is 1,
                ' doClipboardPasteImage is called first to try to put a usable image on the
                ' clipboard.
                If Clipboard.ContainsImage() = False And EZFPHasClipboardImage = 1 Then
                    Dim validPaste As Boolean = False
                    doClipboardPasteImage(validPaste)
                End If

                If Clipboard.ContainsImage() Then

                    ' The Using block disposes the bitmap copy taken from the clipboard once it
                    ' has been saved.
                    Using image As System.Drawing.Bitmap = Clipboard.GetImage()

                        Dim targetInfo As Imaging.ImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)

                        Using targetParams As New Imaging.EncoderParameters(1)
                            targetParams.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, 100L)
                            Try
                                ' A unique name in the local temp folder means that repeated
                                ' pastes never overwrite an earlier temp file.
                                Dim tmpFilename As String = createUniqueFilename(addSlash(LocalAppDataTempFolder), False) + ".jpg"
                                saveJpegToFile(image, tmpFilename)
                                ' fn is set only when the file really exists after saving; an
                                ' exception here is swallowed and leaves fn empty.
                                If File.Exists(tmpFilename) Then
                                    fn = tmpFilename
                                End If
                            Catch ex As Exception
                            End Try

                        End Using
                    End Using

                End If
            End If

        Catch ex As Exception
        End Try

        ' Any failure along the way ends here with an empty result and the "No image found"
        ' message.
        If fn.Trim.Length = 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("No image found", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

        Return fn
    End Function

    ''' <summary>
    ''' Copies the image file of the current tag to the clipboard. The clipboard is cleared first,
    ''' so if this fails the clipboard is left empty rather than holding older content.
    ''' </summary>
    Private Sub CopyThumbnailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyThumbnailToolStripMenuItem.Click

        Clipboard.Clear()

        Try

            Dim pos As Integer = If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, currentVideoTagPosition, currentImageTagPosition)
            Dim tagCollection As Collection = If(mediaType = EZFP_MEDIA_FILTER_TYPE.VIDEO, g_VideoTagCategory, g_ImageTagCategory)
            ' The category name is kept with any angle brackets it has, because it is used as a
            ' folder name in the path below.
            Dim tagCategory As String = getTagCategoryFromGlobalCollection(mediaType, tagCollection(pos), True, True, "")

            If tagCategory.Trim.Length > 0 Then
                Dim imagefilename = getTagImageFilename(tagCategory, tagCollection(pos))
                If imagefilename.Trim.Length > 0 Then
                    ' The path takes the form tag-image folder \ category \ file name, and the
                    ' file is copied only if it exists.
                    imagefilename = LocalAppTagImageFolder + "\" + tagCategory + "\" + imagefilename
                    If File.Exists(imagefilename) Then
                        CopyImageFileToClipboard(imagefilename)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The image path is placed in the form-level gPicture field before menu option 16 runs.
    ''' </summary>
    Public Sub doUpdateCategoryFolderThumbnailWithLocalImage(ByVal _imgfile As String)
        gPicture = _imgfile
        doFolderCategoryMenuOption(16)
    End Sub

    ''' <summary>
    ''' Saves the clipboard image once to a temp file and sends that file where cmd says.
    ''' UPDATE_THUMBNAIL applies it to every selected category or folder on the active page,
    ''' UPDATE_CUSTOM_THUMBNAIL makes it the video's custom thumbnail, and UPDATE_TAG_IMAGE makes it
    ''' the tag image.
    ''' </summary>
    Private Sub PasteVideoThumbnailFromClipboard(ByVal cmd As Integer)

        Dim imageFilename = ""

        If doesClipboadHaveAnActualImage() Then

            imageFilename = doSaveClipboardImageToTempFile()
            ' If the save returned "" then File.Exists is False, so the method does nothing more
            ' after the message has been shown.
            If File.Exists(imageFilename) Then

                Select Case cmd
                    Case EZFP_CLIPBOARD_CMD.UPDATE_THUMBNAIL
                        Select Case mediaType
                            Case EZFP_MEDIA_FILTER_TYPE.VIDEO
                                Select Case iVideoPage
                                    Case EZFP_VIDEO_FOLDER_PAGE.CATEGORY
                                        ' When doUpdateThumbnailProcess returns False, the whole
                                        ' paste is abandoned before any item is changed.
                                        If doUpdateThumbnailProcess(g_selectedVideoCategories.Count, "categories") = False Then Exit Sub
                                        For Each i In g_selectedVideoCategories
                                            ' Each selected category is made current in turn,
                                            ' because the shared update routine works on the
                                            ' current category.
                                            currentVideoCategory = i
                                            doUpdateCategoryFolderThumbnailWithLocalImage(imageFilename)
                                        Next
                                    Case EZFP_VIDEO_FOLDER_PAGE.SUBFOLDER
                                        If doUpdateThumbnailProcess(g_selectedVideoFolders.Count, "folders") = False Then Exit Sub
                                        For Each i In g_selectedVideoFolders
                                            Dim selFolder As String = i.ToString
                                            currentFolderName = stripFolderOfSystemTags(selFolder)
                                            ' A selected entry that ends with the category marker
                                            ' gets context 0, and any other entry gets 1.
                                            If selFolder.EndsWith(EZFP_CATEGORY) Then
                                                g_VideoObjectContext = 0
                                            Else
                                                g_VideoObjectContext = 1
                                            End If

                                            ' In the favorites view, or when no category is set,
                                            ' currentFolderIdx has to be found by a linear search
                                            ' for the exact folder string; if there is no match,
                                            ' the previous index is kept.
                                            If (gvCategory.Equals(EZFP_FAVORITE_FOLDERS) = True) Or (gvCategory.Trim.Length = 0) Then
                                                'Need to determine the current index of the active folder
                                                For folderidx As Integer = 0 To l_videoFolderInfo.totalFolders.Count - 1
                                                    If l_videoFolderInfo.totalFolders(folderidx).Equals(selFolder) Then
                                                        currentFolderIdx = folderidx
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            ' The same temp file is used for every selected
                                            ' folder.
                                            doUpdateCategoryFolderThumbnailWithLocalImage(imageFilename)

                                        Next
                                End Select
                            Case EZFP_MEDIA_FILTER_TYPE.IMAGE
                                Select Case iImagePage
                                    Case EZFP_IMAGE_FOLDER_PAGE.CATEGORY
                                        If doUpdateThumbnailProcess(g_selectedImageCategories.Count, "categories") = False Then Exit Sub
                                        For Each i In g_selectedImageCategories
                                            currentPictureCategory = i
                                            doUpdateCategoryFolderThumbnailWithLocalImage(imageFilename)
                                        Next
                                    Case EZFP_IMAGE_FOLDER_PAGE.SUBFOLDER
                                        If doUpdateThumbnailProcess(g_selectedImageFolders.Count, "folders") = False Then Exit Sub
                                        For Each i In g_selectedImageFolders

                                            Dim selFolder As String = i.ToString
                                            currentFolderName = stripFolderOfSystemTags(selFolder)

                                            If selFolder.EndsWith(EZFP_CATEGORY) Then
                                                g_ImageObjectContext = 0
                                            Else
                                                g_ImageObjectContext = 1
                                            End If

                                            ' On the image side, the quick-access view also needs
                                            ' the index lookup, as well as favorites and the empty
                                            ' category.
                                            If (gCategory.Equals(EZFP_FAVORITE_FOLDERS) = True) Or (gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) = True) Or (gCategory.Trim.Length = 0) Then
                                                'Need to determine the current index of the active folder
                                                For folderidx As Integer = 0 To l_pictureFolderInfo.totalFolders.Count - 1
                                                    If l_pictureFolderInfo.totalFolders(folderidx).Equals(selFolder) Then
                                                        currentFolderIdx = folderidx
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            doUpdateCategoryFolderThumbnailWithLocalImage(imageFilename)
                                        Next
                                End Select
                        End Select
                    Case EZFP_CLIPBOARD_CMD.UPDATE_CUSTOM_THUMBNAIL
                        doSelectCustomVideoThumbnailFromFile(imageFilename)
                    Case EZFP_CLIPBOARD_CMD.UPDATE_TAG_IMAGE
                        doGlobalSelectTagImage(imageFilename, "", False, True)
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' The tag context menu's paste sets the tag image.
    ''' </summary>
    Private Sub PasteFromClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteFromClipboardToolStripMenuItem.Click
        PasteVideoThumbnailFromClipboard(EZFP_CLIPBOARD_CMD.UPDATE_TAG_IMAGE)
    End Sub

    ''' <summary>
    ''' This paste sets the video's custom thumbnail.
    ''' </summary>
    Private Sub PasteFromClipboardToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles PasteFromClipboardToolStripMenuItem3.Click
        PasteVideoThumbnailFromClipboard(EZFP_CLIPBOARD_CMD.UPDATE_CUSTOM_THUMBNAIL)
    End Sub

    ''' <summary>
    ''' This paste updates the thumbnails of the selected categories or folders.
    ''' </summary>
    Private Sub PasteThumbnailFromClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteThumbnailFromClipboardToolStripMenuItem.Click
        PasteVideoThumbnailFromClipboard(EZFP_CLIPBOARD_CMD.UPDATE_THUMBNAIL)
    End Sub

    ''' <summary>
    ''' Clicking the swipe overlay simply hides it.
    ''' </summary>
    Private Sub swipeVideoWeb_Click(sender As Object, e As EventArgs) Handles swipeVideoWeb.Click
        swipeVideoWeb.Visible = False
    End Sub

    Private Sub swipeImageWeb_Click(sender As Object, e As EventArgs) Handles swipeImageWeb.Click
        swipeImageWeb.Visible = False
    End Sub

    Private Sub CopyThumbnailToClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyThumbnailToClipboardToolStripMenuItem.Click
        ' Runs menu option 17 of the shared category and folder menu routine.
        doFolderCategoryMenuOption(17)
    End Sub

End Class
