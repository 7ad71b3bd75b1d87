' Handles the selection and option commands raised from the video tag, playlist, video folder and
' image folder views of the main form. Integer command codes are dispatched through Select Case
' blocks that flip settings checkboxes, toggle membership in the shared g_selected* collections,
' change and persist sort order, or start slideshows, info dialogs and searches. Select-all
' routines clear a selection and then toggle each item back in, and clear routines empty a
' collection and then refresh the page. After each change, scripts update the header and the
' selected count in WebBrowser1 for video, WebBrowser2 for images or WebBrowser3 for clips, and
' the status strip text. Callers can ask that a held Ctrl or Shift key keep the current selection.
Imports MediaInfoNET
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Form Control and State Definitions"

    '----------------------------------------------------------------------------
    Public Sub doVideoTagCategoryOptions(cmd As Integer, Optional tagcategoryidx As Integer = -1, Optional tagitemidx As Integer = -1)
        ' Only codes 1 to 7 act, and any other cmd does nothing. Codes 2, 3 and 6 just invert a
        ' frmSettings checkbox, and only 4, 5 and 7 use tagitemidx, whose default of -1 is not a
        ' valid item.
        Select Case cmd
            Case 1  'clear all
                doClearAllSelectedVideoTagCategories()
            Case 2  'show thumbnails
                frmSettings.chkClipVideoTagCategoryThumbnail.Checked = Not frmSettings.chkClipVideoTagCategoryThumbnail.Checked
            Case 3  'show counts
                frmSettings.chkShowVideoTagCategoryCounts.Checked = Not frmSettings.chkShowVideoTagCategoryCounts.Checked
            Case 4  'quick search
                ' The element id is built as stripCharacters of the tag text plus "_td", the same
                ' scheme doSelectAllVideoTagCategories passes to doToggleVideoTagSelection, so
                ' both paths address the same page cell.
                selectVideoTagByID = stripCharacters(CStr(g_VideoTagCategory.Item(tagitemidx))) & "_td"
                currentVideoTagPosition = tagitemidx
                ' currentVideoTagPosition is set before the search so that later code reading it
                ' sees the tag now being displayed.
                doAdvancedQuickTagSearch(CStr(g_VideoTagCategory.Item(tagitemidx)))                         'display the items for the selected video tag
            Case 5  'toggle selected
                ' The selection stores the tag's position, not its text, so the same tagitemidx
                ' must be used to add and to remove it.
                If g_selectedVideoTagCategories.Contains(tagitemidx) Then                                   'toggled selection for the video tag
                    g_selectedVideoTagCategories.Remove(tagitemidx)
                Else
                    g_selectedVideoTagCategories.Add(tagitemidx)
                End If

                ' The header is refreshed after every toggle so the selected-folders text and the
                ' show-all tooltip follow the new count, including when it drops back to zero.
                toggleHeaderVideoTagSelectedDisplay()
            Case 6  'auto-generate tag thumbnail
                frmSettings.chkAutoGenTagThumbnail.Checked = Not frmSettings.chkAutoGenTagThumbnail.Checked
            Case 7  'tag information
                currentVideoTagPosition = tagitemidx
                doShowTagInfoWrapper()
        End Select
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doVideoPlaylistClipInfo(id As Integer, typ As Integer, Optional selectTab As Integer = -1)
        ' The embedded player gets its toggle command before the modal info dialog opens, so
        ' playback is not left running behind it.
        If frmEmbeddedWMP.Visible Then                          'playing a movie?
            frmEmbeddedWMP.doPlayerCommandToggle()              'if so, pause it
        End If

        ' typ decides how id is read: 1 passes id straight through with mode value 2 and no name,
        ' 2 takes the name from g_ezfpVideoObject(id), and 3 resolves the name with
        ' getMovieNameById. Any other typ only pauses the player.
        Select Case typ
            Case 1
                showMovieInfoDialog("", False, False, False, False, id, 2, -1, -1, "", selectTab, False)
            Case 2
                showMovieInfoDialog(g_ezfpVideoObject(id).videoname, True, False, False, False, -1, -1, -1, -1, "", selectTab, False)
            Case 3
                showMovieInfoDialog(getMovieNameById(id), True, False, False, False, -1, -1, -1, -1, "", selectTab, False)
        End Select
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doVideoFolderOptions(rpos As Integer, cmd As Integer, isMultiFolder As Boolean, Optional opt As Integer = -1)
        Try
            Dim fpath As String = ""

            ' With an rpos of -1, fpath stays empty. Commands that index totalFolders with
            ' rpos then throw, and the Catch below ends the command and traces the error.
            If rpos > -1 Then
                ' The entry is read as stored. Only this local copy gets the trailing delimiter,
                ' while case 4 below keys the selection on the raw entry.
                fpath = l_videoFolderInfo.totalFolders.Item(rpos)
                ' For example, "D:\Media\Holiday" becomes "D:\Media\Holiday\", and a path that
                ' already ends in "\" is left as it is.
                If Not fpath.EndsWith("\") Then     'always be sure to end in folder delimiter
                    fpath = fpath & "\"
                End If
            End If

            ' Only codes 1, 2, 4, 6, 7 and 13 act, and other codes fall through silently.
            Select Case cmd
                Case 1 'view pictures
                    setFolderContext(fpath, rpos, False)
                Case 2 'view information
                    setFolderContext(fpath, rpos, True)
                    ' setFolderContext runs first with its flag True. The dialog then gets rpos in
                    ' its id slot with mode value 1, where the playlist path passes mode 2.
                    showMovieInfoDialog("", False, False, False, False, rpos, 1, -1, -1, "", -1, False)
                Case 4  'add folder to selections        
                    Dim v As String = ""

                    ' Any g_VideoObjectContext other than 0 or 1 leaves v empty, and an empty
                    ' string is then toggled in the selection.
                    Select Case g_VideoObjectContext
                        Case 0      'individual context
                            v = l_videoFolderInfo.totalFolders.Item(rpos)
                        Case 1      'multi-folder context
                            ' In multi-folder context, a multi-folder entry is keyed with the
                            ' EZFP_MULTI_FOLDER prefix, so the same path can be selected once
                            ' plainly and once as a multi-folder item.
                            v = IIf(isMultiFolder, EZFP_MULTI_FOLDER, "") & l_videoFolderInfo.totalFolders.Item(rpos)
                    End Select

                    ' Selecting the same folder again removes it, so this command both selects and
                    ' deselects.
                    If g_selectedVideoFolders.Contains(v) Then
                        g_selectedVideoFolders.Remove(v)
                    Else
                        g_selectedVideoFolders.Add(v)
                    End If

                    toggleHeaderVideoFolderSelectedDisplay()
                Case 6  'clear all selected movie items
                    doClearAllSelectedVideoFolders()
                Case 7 'sort options
                    ' Choosing the key already in use flips the direction, and choosing a new key
                    ' keeps the current direction. For example, with key "name" and asc True, opt
                    ' 1 gives asc False, and a later opt 0 gives key "date" with asc still False.
                    ' Any other opt, including the default -1, changes nothing but still saves and
                    ' redraws.
                    Select Case opt
                        Case 0  'date
                            If g_videofoldersort.key = "date" Then
                                g_videofoldersort.asc = Not g_videofoldersort.asc
                            End If

                            g_videofoldersort.key = "date"

                        Case 1  'name
                            If g_videofoldersort.key = "name" Then
                                g_videofoldersort.asc = Not g_videofoldersort.asc
                            End If

                            g_videofoldersort.key = "name"

                        Case 2  'path
                            If g_videofoldersort.key = "path" Then
                                g_videofoldersort.asc = Not g_videofoldersort.asc
                            End If

                            g_videofoldersort.key = "path"

                        Case 100 'reverse
                            g_videofoldersort.asc = Not g_videofoldersort.asc
                    End Select

                    ' Stored as key and Boolean joined by a colon, for example "date:True" or
                    ' "path:False".
                    setConfigValueByParam("videofoldersort", g_videofoldersort.key & ":" & g_videofoldersort.asc, Nothing, False, False)
                    ' The folder page of the current category is raised again from page 1, so the
                    ' new order shows from the top.
                    doRaiseVideoFolderPageEvent(currentvnavData.category, 1, False, 0)
                Case 13 'search for videos in this folder
                    fpath = removeSlash(fpath)
                    ' The search reads its folder list from vidcheckedfolders, so clearing it
                    ' first makes the search cover only this folder.
                    vidcheckedfolders.Clear()                       'remove all elements from the select media items parameter
                    ' The single entry has the path, two UDELIM separators and "True" as both its
                    ' value and its key.
                    vidcheckedfolders.Add(fpath & UDELIM & UDELIM & "True", fpath & UDELIM & UDELIM & "True")
                    ' Item(1) is the one-based first entry, and the field before the first UDELIM
                    ' is the path itself.
                    g_selectedVidFolderNodeText = Split(vidcheckedfolders.Item(1).ToString, UDELIM)(0)

                    ' Only the last path segment is kept for the node text, for example
                    ' "D:\Media\Holiday" gives "Holiday". With an rpos of -1 the text stays empty.
                    If g_selectedVidFolderNodeText.Contains("\") Then
                        g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Substring(g_selectedVidFolderNodeText.LastIndexOf("\") + 1)
                    End If

                    ' Any EZFP_CATEGORY marker and stray UDELIM are removed so that only a plain
                    ' folder name remains as the node text.
                    g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Replace(EZFP_CATEGORY, "")
                    g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Replace(UDELIM, "")
                    performMediaSearch(False)
            End Select
        Catch ex As Exception
            ' The trace carries cmd and rpos, so a failing command can be matched to the row that
            ' raised it.
            System.Diagnostics.Trace.TraceError("doVideoFolderOptions cmd " & cmd & " rpos " & rpos & ": " & ex.ToString)
        End Try
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doImageFolderOptions(rpos As Integer, cmd As Integer, isMultiFolder As Boolean, Optional opt As Integer = -1)
        Try
            Dim fpath As String = ""

            If rpos > -1 Then
                ' The same rules as doVideoFolderOptions apply, but against the picture folder
                ' list. An rpos of -1 leaves fpath empty, and indexing with it throws into the
                ' Catch below.
                fpath = l_pictureFolderInfo.totalFolders.Item(rpos)
                If Not fpath.EndsWith("\") Then     'always be sure to end in folder delimiter
                    fpath = fpath & "\"
                End If
            End If

            Select Case cmd
                Case 1 'view pictures
                    setFolderContext(fpath, rpos, False)
                Case 2 'view information
                    setFolderContext(fpath, rpos, True)
                    showPictureInfoDialog(rpos, -1, -1)
                Case 3  'start a slideshow     
                    ' Every field the slideshow reads is set before doSlideshow runs. totalcnt is
                    ' reset to 0, and mcmd is 1 for a multi-folder entry and 0 otherwise.
                    g_slideshowParams.cmd = slideshowCmd.gotoFolderFromContext
                    g_slideshowParams.fpath = fpath
                    ' The category comes from the first image navigation object, not from the
                    ' folder row.
                    g_slideshowParams.category = imgnavigationObj(0).category
                    g_slideshowParams.totalcnt = 0
                    g_slideshowParams.mcmd = IIf(isMultiFolder, 1, 0)
                    doSlideshow()
                Case 4  'add folder to selections
                    Dim pth As String = ""

                    Select Case g_ImageObjectContext
                        Case 0      'individual context
                            ' As in the video version, any context other than 0 or 1 leaves pth
                            ' empty.
                            pth = l_pictureFolderInfo.totalFolders.Item(rpos)
                        Case 1      'multi-folder context
                            pth = IIf(isMultiFolder, EZFP_MULTI_FOLDER, "") & l_pictureFolderInfo.totalFolders.Item(rpos)
                    End Select

                    If g_selectedImageFolders.Contains(pth) Then
                        g_selectedImageFolders.Remove(pth)
                    Else
                        g_selectedImageFolders.Add(pth)
                    End If

                    toggleHeaderImageFolderSelectedDisplay()
                Case 5  'start slideshow of pictures
                    ' Here the slideshow parameters come from doPopulateSelectedFolderParams(0)
                    ' instead of being set inline as in case 3.
                    doPopulateSelectedFolderParams(0)
                    doSlideshow()
                Case 6  'clear all selected image items
                    doClearAllSelectedImageFolders()
                Case 7 'sort options
                    Select Case opt
                        Case 0  'date
                            ' The direction rules match the video folder sort: the same key flips
                            ' the direction, a new key keeps it, and 100 only reverses.
                            If g_imagefoldersort.key = "date" Then
                                g_imagefoldersort.asc = Not g_imagefoldersort.asc
                            End If

                            g_imagefoldersort.key = "date"

                        Case 1  'name
                            If g_imagefoldersort.key = "name" Then
                                g_imagefoldersort.asc = Not g_imagefoldersort.asc
                            End If

                            g_imagefoldersort.key = "name"

                        Case 2  'path
                            If g_imagefoldersort.key = "path" Then
                                g_imagefoldersort.asc = Not g_imagefoldersort.asc
                            End If

                            g_imagefoldersort.key = "path"

                        Case 100 'reverse
                            g_imagefoldersort.asc = Not g_imagefoldersort.asc
                    End Select

                    ' Saved as "key:True" or "key:False" under its own "imagefoldersort" setting,
                    ' separate from the video sort.
                    setConfigValueByParam("imagefoldersort", g_imagefoldersort.key & ":" & g_imagefoldersort.asc, Nothing, False, False)
                    doRaiseImageFolderPageEvent(currentinavData.category, 1, False, 0)
                Case 10  'launch slideshow for this image category
                    g_slideshowParams.cmd = slideshowCmd.displayByCategory
                    g_slideshowParams.fpath = ""
                    ' Here opt is a one-based category position and is turned into the zero-based
                    ' index getMediaFolderCategoryByIdx expects. For example, opt 3 gives index 2.
                    g_slideshowParams.category = getMediaFolderCategoryByIdx(opt - 1, categoryList.IMAGECATEGORY)
                    g_slideshowParams.totalcnt = 0
                    doSlideshow()
                Case 11  'launch slideshow for the currently visible folders
                    execPageSlideshow()
                Case 12       'clear all selected images.
                    ' By the code, this clears the image category selection.
                    doClearAllSelectedImageCategories()
                Case 13 'search for images in this folder
                    fpath = removeSlash(fpath)
                    ' As in the video search, the checked list is reduced to this one folder
                    ' before the search reads it.
                    piccheckedfolders.Clear()
                    piccheckedfolders.Add(fpath & UDELIM & UDELIM & "True", fpath & UDELIM & UDELIM & "True")
                    g_selectedPicFolderNodeText = Split(piccheckedfolders.Item(1).ToString, UDELIM)(0)

                    If g_selectedPicFolderNodeText.Contains("\") Then
                        g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Substring(g_selectedPicFolderNodeText.LastIndexOf("\") + 1)
                    End If

                    g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Replace(EZFP_CATEGORY, "")
                    g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Replace(UDELIM, "")
                    performMediaSearch(False)
            End Select
        Catch ex As Exception
            System.Diagnostics.Trace.TraceError("doImageFolderOptions cmd " & cmd & " rpos " & rpos & ": " & ex.ToString)
        End Try
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllImageTagCategories()
        ' Clearing first ensures that each toggle below adds a tag instead of removing one already
        ' selected.
        doClearAllSelectedImageTagCategories()
        Dim pos As Integer                                       'toggle all the image tag categories
        Dim cnt As Integer = g_ImageTagCategory.Count

        ' The tag list is indexed from 1 and the loop starts at position 2, so the first entry is
        ' never toggled. With fewer than two entries nothing is selected.
        For pos = 2 To cnt
            doToggleImageTagSelection(g_ImageTagCategoryidx, pos, stripCharacters(CStr(g_ImageTagCategory.Item(pos))) & "_td")
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllVideoTagCategories()
        ' Works as the image version, against the video tag list and WebBrowser1.
        doClearAllSelectedVideoTagCategories()
        Dim pos As Integer                                       'toggle all the video tag categories
        Dim cnt As Integer = g_VideoTagCategory.Count

        For pos = 2 To cnt
            doToggleVideoTagSelection(g_VideoTagCategoryidx, pos, stripCharacters(CStr(g_VideoTagCategory.Item(pos))) & "_td")
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllVideoCategories()
        'This function selects all the video categories
        doClearAllSelectedVideoCategories()

        Dim catpos As Integer = 0

        ' catpos is a one-based counter that follows the enumeration order of the category list,
        ' and each category is passed with its key.
        For Each kvp In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
            catpos += 1
            doToggleVideoCategorySelection(catpos, kvp.Key)
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllImageCategories()
        'This function selects all the image categories
        doClearAllSelectedImageCategories()

        Dim catpos As Integer = 0

        For Each kvp In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
            catpos += 1
            doToggleImageCategorySelection(catpos, kvp.Key)
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllVideoFolders()
        'this function selects all the video folders that have been loaded into memory
        doClearAllSelectedVideoFolders()
        ' Starting at -1 means the first folder gets position 0 after the increment.
        Dim fpos As Integer = -1
        Dim folder As String
        Dim srcId As String

        ' The loop walks a list copied by ToList, so a toggle that touches totalFolders cannot
        ' disturb the enumeration.
        For Each folderpath As String In l_videoFolderInfo.totalFolders.ToList
            fpos += 1               'increment the folder counter
            folder = folderpath     'set the folder name

            ' A category entry only loses its EZFP_CATEGORY marker. A normal path loses the root
            ' folder part and passes through addSlash before the element id is built from it.
            If folder.EndsWith(EZFP_CATEGORY) Then
                folder = folder.Replace(EZFP_CATEGORY, "")
            Else
                folder = addSlash(folder.Replace(EZFP_ROOT_FOLDER, ""))      'remove the root folder
            End If

            ' The id uses the stripCharacters plus "_td" scheme used for page cells elsewhere in
            ' this class.
            srcId = stripCharacters(folder) & "_td"

            doToggleVideoFolderSelection(fpos, srcId)
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doSelectAllImageFolders()
        'this function selects all the image folders that have been loaded into memory
        doClearAllSelectedImageFolders()
        Dim fpos As Integer = -1
        Dim folder As String
        Dim srcId As String

        ' Works as the video version, with the same zero-based positions and the same id scheme,
        ' against the picture folder list.
        For Each folderpath As String In l_pictureFolderInfo.totalFolders.ToList
            fpos += 1               'increment the folder counter
            folder = folderpath     'set the folder name

            If folder.EndsWith(EZFP_CATEGORY) Then
                folder = folder.Replace(EZFP_CATEGORY, "")
            Else
                folder = addSlash(folder.Replace(EZFP_ROOT_FOLDER, ""))      'remove the root folder
            End If

            srcId = stripCharacters(folder) & "_td"

            doToggleImageFolderSelection(fpos, srcId)
        Next
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doUpdateSelectedMediaDisplay(typ As mediaTypes, Optional noHTML As Boolean = False)

        ' itemcnt stays 0 when typ matches no case or a count call throws, and the Finally then
        ' writes empty status text.
        Dim itemcnt As Integer = 0       'item count
        Dim wb As Windows.Forms.WebBrowser

        Dim celwdth As String = "   "                'string used for cell separation
        ' The separator is twelve spaces around a bar, appended after the count so the strip text
        ' is padded from what follows it.
        Dim sep As String = celwdth & celwdth & " | " & celwdth & celwdth
        Dim modStr As String = ""
        Dim fsizeStr As String = ""
        Dim fileInfoStr As String = ""

        Try
            Select Case typ
                Case mediaTypes.videocategory           'video categories
                    itemcnt = g_selectedVideoCategories.Count
                    wb = WebBrowser1
                    ' The plural is used only when itemcnt is above 1, so 0 and 1 both read
                    ' "category selected".
                    modStr = If(itemcnt > 1, "categories", "category") & " selected"
                Case mediaTypes.videofolder             'video folder
                    itemcnt = g_selectedVideoFolders.Count
                    wb = WebBrowser1
                    modStr = "folder" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.videotagcategory        'video tag category
                    itemcnt = g_selectedVideoTagCategories.Count
                    wb = WebBrowser1
                    modStr = "tag" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.movie       'video items
                    ' Videos and images are counted by calls instead of from a g_selected
                    ' collection, and only these two types add a size part.
                    itemcnt = videogrid_getSelectedGridRowsCount()

                    If itemcnt > 0 Then
                        ' fileInfoStr is empty in every path here, so the size text is three
                        ' spaces plus the total size from convertNumbertoData.
                        fsizeStr = celwdth & fileInfoStr & convertNumbertoData(getSelectedVideos_Size())
                    End If

                    wb = WebBrowser1
                    modStr = "video" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.category        'image categories
                    itemcnt = g_selectedImageCategories.Count
                    wb = WebBrowser2
                    modStr = If(itemcnt > 1, "categories", "category") & " selected"
                Case mediaTypes.imagefolder     'image folder
                    itemcnt = g_selectedImageFolders.Count
                    wb = WebBrowser2
                    modStr = "folder" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.picture         'images
                    itemcnt = getSelectedImages_Count()

                    If itemcnt > 0 Then
                        fsizeStr = celwdth & fileInfoStr & convertNumbertoData(getSelectedImages_Size)
                    End If

                    wb = WebBrowser2
                    modStr = "image" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.imagetagcategory        'Image tag categories
                    itemcnt = g_selectedImageTagCategories.Count
                    wb = WebBrowser2
                    modStr = "tag" & If(itemcnt > 1, "s", "") & " selected"
                Case mediaTypes.clips
                    itemcnt = getNumberOfSelectedClips()
                    ' Clips are the only type that updates WebBrowser3.
                    wb = WebBrowser3
                    modStr = "clip" & If(itemcnt > 1, "s", "") & " selected"
            End Select

            'update the media status
            If Not IsNothing(wb) And Not noHTML Then
                ' For a typ with no matching case, wb stays Nothing and the page update is
                ' skipped. noHTML True skips it on purpose while the strip below is still updated.
                execJSScript(wb, "$(""#ezfp-media-selected-cnt"").html(""" & getSelectedMediaDisplayCount(itemcnt, True) & """)", False)
            End If
        Catch ex As Exception
            'do nothing
        Finally
            ' This runs even after an exception. For example, itemcnt 1234 with "videos selected"
            ' and size text gives "1,234 videos selected" plus the size and the separator, and a
            ' count of 0 gives an empty string.
            modStr = If(itemcnt > 0, Format(itemcnt, "###,###,##0") & " " & modStr & fsizeStr & sep, "")

            'update the selected count item
            Select Case mediaType
                ' The strip is chosen by the form's current mediaType, not by typ, so a count for
                ' the other media kind can be written to the strip of the one on view.
                Case mediaTypes.movies
                    tsSelectedImageItems.Visible = False
                    tsSelectedVideoItems.Text = modStr
                    ' The integer 0 or 1 converts to False or True, so the item hides when the
                    ' text is empty.
                    tsSelectedVideoItems.Visible = If(tsSelectedVideoItems.Text = "", 0, 1)
                Case mediaTypes.pictures
                    tsSelectedVideoItems.Visible = False
                    tsSelectedImageItems.Text = modStr
                    tsSelectedImageItems.Visible = If(tsSelectedImageItems.Text = "", 0, 1)
            End Select
        End Try
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doClearSelectableItems(ByRef wb As Windows.Forms.WebBrowser)
        'this function clears all the selectable items in the input webbrowser
        If frmSettings.chkEnableSelectable.Checked Then
            ' The ui-selected class is removed only when selectable mode is enabled in settings.
            ' Otherwise this page is left as it is.
            execJSScript(wb, "$('.ui-selected').removeClass('ui-selected');", False)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Private Sub doClearAllSelectedMediaItems(ByRef wb As WebBrowser, onlyIfNotCtrlOrShift As Boolean)
        'this function uncheck all the checkboxes for the visible items on the specific wb
        'clear all the selection arrays for all media categories on the specified wb
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            ' Removes the item-selected class from every element on that page, and then also
            ' clears the ui-selected marks.
            execJSScript(wb, "$('.ezfp-image-item-selected').removeClass('ezfp-image-item-selected');", True)
            doClearSelectableItems(wb)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Private Function isCtrlOrShiftPressed(onlyIfNotCtrlOrShift As Boolean) As Boolean
        ' This returns False whenever onlyIfNotCtrlOrShift is False, so by default the callers
        ' clear without looking at the keyboard.
        Dim ctrlOrShift As Boolean = False

        If onlyIfNotCtrlOrShift Then
            ' Or on Booleans does not short-circuit, so both Ctrl keys are read, and the Shift
            ' keys are read only when neither Ctrl key is down.
            ctrlOrShift = CBool(isKeyPressed(Windows.Input.Key.LeftCtrl) Or isKeyPressed(Windows.Input.Key.RightCtrl))

            If Not ctrlOrShift Then
                ctrlOrShift = CBool(isKeyPressed(Windows.Input.Key.LeftShift) Or isKeyPressed(Windows.Input.Key.RightShift))
            End If
        End If

        Return ctrlOrShift
    End Function
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedVideos(Optional onlyIfNotCtrlOrShift As Boolean = False)
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            ' The flag is raised only for the length of the unselect call and lowered right after,
            ' so list selection handlers see it set only during that unselect.
            bBypassListSelectionEvent = True
            doUnselectAllMovies(False)
            bBypassListSelectionEvent = False
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedImageTagCategories(Optional ByVal bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        ' With a modifier held, the collection is kept. The UI block below still runs, but
        ' doClearAllSelectedMediaItems reads the keys again and also keeps the page marks, so only
        ' the header and count are refreshed.
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedImageTagCategories.Clear()       'clear the images tag parameter
        End If

        ' bypassUI True clears only the data, leaving page marks, header and count as they were
        ' until some other call refreshes them.
        If Not bypassUI Then
            doClearAllSelectedMediaItems(WebBrowser2, onlyIfNotCtrlOrShift)
            toggleHeaderImageTagSelectedDisplay()
            doUpdateSelectedMediaDisplay(mediaTypes.imagetagcategory)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedVideoTagCategories(Optional ByVal bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedVideoTagCategories.Clear()       'clear the video tag parameter
        End If

        If Not bypassUI Then
            ' Works as the image tag clear, against WebBrowser1 and the video tag header.
            doClearAllSelectedMediaItems(WebBrowser1, onlyIfNotCtrlOrShift)
            toggleHeaderVideoTagSelectedDisplay()
            doUpdateSelectedMediaDisplay(mediaTypes.videotagcategory)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedVideoCategories(Optional ByVal bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedVideoCategories.Clear()          'clear the video categories parameter
        End If

        ' Unlike the other clear routines, this one makes no header toggle call for video
        ' categories.
        If Not bypassUI Then
            doClearAllSelectedMediaItems(WebBrowser1, onlyIfNotCtrlOrShift)
            doUpdateSelectedMediaDisplay(mediaTypes.videocategory)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedImageCategories(Optional bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedImageCategories.Clear()              'clear the image categories parameter
        End If

        If Not bypassUI Then
            doClearAllSelectedMediaItems(WebBrowser2, onlyIfNotCtrlOrShift)
            toggleHeaderCategorySelectedDisplay()
            doUpdateSelectedMediaDisplay(mediaTypes.category)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedVideoFolders(Optional ByVal bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        ' Works as the image folder clear below, against the video folder collection and
        ' WebBrowser1.
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedVideoFolders.Clear()             'set the video folder parameter to nothing
        End If

        If Not bypassUI Then
            doClearAllSelectedMediaItems(WebBrowser1, onlyIfNotCtrlOrShift)
            toggleHeaderVideoFolderSelectedDisplay()
            doUpdateSelectedMediaDisplay(mediaTypes.videofolder)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Public Sub doClearAllSelectedImageFolders(Optional ByVal bypassUI As Boolean = False, Optional onlyIfNotCtrlOrShift As Boolean = False)
        If Not isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) Then
            g_selectedImageFolders.Clear()             'clear the image folder parameter            
        End If

        If Not bypassUI Then
            doClearAllSelectedMediaItems(WebBrowser2, onlyIfNotCtrlOrShift)
            toggleHeaderImageFolderSelectedDisplay()
            doUpdateSelectedMediaDisplay(mediaTypes.imagefolder)
        End If
    End Sub
    '----------------------------------------------------------------------------
    Private Sub toggleHeaderCategorySelectedDisplay()
        ' The header text is shown inline when at least one image category is selected and hidden
        ' when none are.
        If g_selectedImageCategories.Count > 0 Then
            execJSScript(WebBrowser2, "$('#ezfp-selected-categories').css('display', 'inline');", False)        'text is visible
        Else
            execJSScript(WebBrowser2, "$('#ezfp-selected-categories').css('display', 'none');", False)         'text is hidden
        End If

        ' The tooltip text is placed inside single quotes in the script, so it is set whatever the
        ' count.
        execJSScript(WebBrowser2, "$('#ezfp-slideshow-categories').attr('title', '" & getSelectedMediaTooltip(mediaTypes.category, 0) & "');", False)
    End Sub
    '----------------------------------------------------------------------------
    Private Sub toggleHeaderImageTagSelectedDisplay()
        ' Image tags share the #ezfp-selected-folders element. When the text shows, the show-all
        ' button's margin drops from 15px to 0px so the header spacing stays even.
        If g_selectedImageTagCategories.Count > 0 Then
            execJSScript(WebBrowser2, "$('#ezfp-selected-folders').css('display', 'inline');", False)        'text is visible
            execJSScript(WebBrowser2, "$('#ezfp-showall-images').css('margin-left', '0px');", False)
        Else
            execJSScript(WebBrowser2, "$('#ezfp-selected-folders').css('display', 'none');", False)         'text is hidden
            execJSScript(WebBrowser2, "$('#ezfp-showall-images').css('margin-left', '15px');", False)
        End If

        execJSScript(WebBrowser2, "$('#ezfp-showall-images').attr('title', '" & getSelectedMediaTooltip(mediaTypes.imagetagcategory, 0) & "');", False)
    End Sub
    '----------------------------------------------------------------------------
    Private Sub toggleHeaderVideoTagSelectedDisplay()
        ' Works as the image tag version, but runs in WebBrowser1 and moves #ezfp-showall-videos.
        If g_selectedVideoTagCategories.Count > 0 Then
            execJSScript(WebBrowser1, "$('#ezfp-selected-folders').css('display', 'inline');", False)        'text is visible
            execJSScript(WebBrowser1, "$('#ezfp-showall-videos').css('margin-left', '0px');", False)
        Else
            execJSScript(WebBrowser1, "$('#ezfp-selected-folders').css('display', 'none');", False)         'text is hidden
            execJSScript(WebBrowser1, "$('#ezfp-showall-videos').css('margin-left', '15px');", False)
        End If

        execJSScript(WebBrowser1, "$('#ezfp-showall-videos').attr('title', '" & getSelectedMediaTooltip(mediaTypes.videotagcategory, 0) & "');", False)
    End Sub
    '----------------------------------------------------------------------------
#End Region

End Class
