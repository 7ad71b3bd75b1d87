' Handles click selection for the image category list, the image and video tag category lists, the
' image and video folder lists and the video grid, plus the selected and highlighted flags of
' pictures in tblPictures. Each select method reads Ctrl and Shift, clears the earlier selection
' when neither is held, then toggles either the one clicked item or a range that starts from a
' remembered anchor. Each list other than the video grid keeps its anchor in a Static local of its
' own select method, and the video grid keeps it in g_SelectedVideoIndex. Each toggle flips a CSS
' class on the page hosted in WebBrowser1 for videos or WebBrowser2 for images, then updates the
' host-side selection and the selected-media display. bListSelectionAllEvent is shared state that
' marks a bulk operation in progress.
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports System.Windows.Input
Imports Ionic.Zip
Imports MadMilkman.Ini
Imports Newtonsoft.Json
Imports SharpCompress.Archive
Imports SharpCompress.Common
Imports TAFactory.IconPack

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "variables"

#Region "AutoSelects"
#Region "MediaGrid"

    ''' <summary>
    ''' Raised while doSelectMovie walks a Shift range and while doUnselectAllPictures clears
    ''' everything; toggleSelectedImage_ByIdx reads it to also highlight a picture that is selected
    ''' during such a bulk pass.
    ''' </summary>
    Private bListSelectionAllEvent As Boolean

    ''' <summary>
    ''' Anchor row of the video grid for Shift ranges; doSelectMovie treats -1 as no anchor and sets
    ''' it to the clicked row after every call.
    ''' </summary>
    Public g_SelectedVideoIndex As Integer
#End Region

    ''' <summary>
    ''' catnum is 1-based, because the single-click branch reads key catnum - 1. typeofselect 1 is a
    ''' right-button press, which does nothing while more than one category is selected. Value 9
    ''' acts as if Ctrl were held.
    ''' </summary>
    Public Sub doSelectCategory(ByVal catnum As Integer, ByVal typeofselect As Integer)

        Dim itemcount As Integer = 0
        ' Static, so the anchor survives between calls and is separate from the anchors of the
        ' other select methods.
        Static previousAnchor As Integer = -1
        Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
        Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

        Select Case typeofselect
            Case 1 ' RightBtnDown
                If g_selectedImageCategories.Count > 1 Then Exit Sub
            Case 9
                isControlKey = True

        End Select

        ' Shift without Ctrl does not clear, so a range adds to the current selection.
        If Not isControlKey And Not isShiftKey Then
            Call doClearAllSelectedImageCategories(False, False)
        End If

        ' The range runs between the anchor and catnum in list order, whichever comes first. The
        ' anchor itself is never toggled and catnum always is. Anchor 2 with click 5 toggles 3, 4
        ' and 5. Anchor 5 with click 2 toggles 2, 3 and 4, and the loop leaves on item 5 without
        ' toggling it.
        If isShiftKey And previousAnchor <> -1 Then
            Dim startToggle As Boolean = False
            For Each keyvalue In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                itemcount += 1
                If itemcount = catnum Or itemcount = previousAnchor Then
                    If startToggle = False Then
                        'start toggle
                        startToggle = True
                    Else
                        'end toggle
                        startToggle = False
                        ' When the closing endpoint is the anchor, the loop stops without toggling
                        ' it.
                        If (itemcount <> catnum) Then Exit For

                        doToggleImageCategorySelection(itemcount, keyvalue.Key)

                        Exit For

                    End If
                End If
                ' This toggles the opening endpoint when that endpoint is catnum, and every item
                ' strictly between the two endpoints.
                If startToggle = True Then
                    If ((itemcount <> previousAnchor)) Then
                        doToggleImageCategorySelection(itemcount, keyvalue.Key)
                    End If
                End If
            Next
        Else
            ' Keys(catnum - 1) gives the dictionary key in position order. It serves as the id
            ' that updateCheckedVideoCategories and updateCheckedImageCategories keep.
            Dim id As String = gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(catnum - 1)
            doToggleImageCategorySelection(catnum, id)
        End If

        previousAnchor = catnum

    End Sub


    ''' <summary>
    ''' Video lists live in WebBrowser1. The element is found by the 1-based item number, and the
    ''' checked list is then updated by id.
    ''' </summary>
    Private Sub doToggleVideoCategorySelection(ByRef catnum As Integer, ByRef id As String)

        execJSScript(WebBrowser1, "$('#ezfp-image-item-" & catnum & "').toggleClass('ezfp-image-item-selected');", False)
        updateCheckedVideoCategories(id)

    End Sub
    ''' <summary>
    ''' Image lists live in WebBrowser2. Page highlight and host-side list are updated together, so
    ''' they stay in step only if every toggle goes through here.
    ''' </summary>
    Private Sub doToggleImageCategorySelection(ByRef catnum As Integer, ByRef id As String)

        execJSScript(WebBrowser2, "$('#ezfp-image-item-" & catnum & "').toggleClass('ezfp-image-item-selected');", False)
        updateCheckedImageCategories(id)

    End Sub

    ''' <summary>
    ''' mposition indexes g_ImageTagCategory with values up to Count. tagcategoryidx is passed
    ''' through to doImageTagCategoryOptions. Any exception is swallowed, and then the anchor is not
    ''' moved.
    ''' </summary>
    Public Sub doSelectImageTagCategory(ByVal tagcategoryidx As Integer, ByVal mposition As Integer, ByVal isContextMenu As Boolean, ByVal isSelectable As Boolean)

        If mposition < 0 Then Exit Sub

        Try
            ' A position equal to Count is still accepted, so Item is read with positions that end
            ' at Count.
            If mposition > g_ImageTagCategory.Count Then Exit Sub
            Dim fid As String = stripCharacters(g_ImageTagCategory.Item(mposition)) & "_td"
            Static previousAnchor As Integer = -1

            Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
            Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

            ' For a context-menu click, nothing happens while several tag categories are selected,
            ' which keeps that multi-selection intact.
            If isContextMenu Then
                'if more than one tag category is selected, then don't show context menu
                If g_selectedImageTagCategories.Count > 1 Then Exit Sub
            End If

            ' A selectable click acts as if Ctrl were held: it toggles without clearing.
            If isSelectable Then
                isControlKey = True
            End If

            If Not isControlKey And Not isShiftKey Then
                Call doClearAllSelectedImageTagCategories(False, False)
            End If

            ' Same anchor rule as doSelectCategory. The walk starts at position 2, so position 1
            ' never takes part in a Shift range. fid is rebuilt for every position, so each toggle
            ' targets its own element.
            If isShiftKey And previousAnchor <> -1 Then
                Dim startToggle As Boolean = False

                For i = 2 To g_ImageTagCategory.Count
                    fid = stripCharacters(g_ImageTagCategory.Item(i)) & "_td"

                    If i = mposition Or i = previousAnchor Then
                        If startToggle = False Then
                            'start toggle
                            startToggle = True

                        Else
                            'end toggle
                            startToggle = False
                            ' If the range closes on the anchor, the anchor is left as it was.
                            If (i <> mposition) Then Exit For
                            doToggleImageTagSelection(tagcategoryidx, i, fid)
                            Exit For
                        End If
                    End If

                    If startToggle And (i <> previousAnchor) Then
                        doToggleImageTagSelection(tagcategoryidx, i, fid)
                    End If
                Next
            Else

                doToggleImageTagSelection(tagcategoryidx, mposition, fid)

            End If

            previousAnchor = mposition
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Mirror of doSelectImageTagCategory for g_VideoTagCategory and WebBrowser1, with its own
    ''' Static anchor.
    ''' </summary>
    Public Sub doSelectVideoTagCategory(ByVal tagcategoryidx As Integer, ByVal mposition As Integer, ByVal isContextMenu As Boolean, ByVal isSelectable As Boolean)

        If mposition < 0 Then Exit Sub

        Try
            If mposition > g_VideoTagCategory.Count Then Exit Sub
            Dim fid As String = stripCharacters(g_VideoTagCategory.Item(mposition)) & "_td"
            Static previousAnchor As Integer = -1

            Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
            Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

            If isContextMenu Then
                'if more than one tag category is selected, then don't show context menu
                If g_selectedVideoTagCategories.Count > 1 Then Exit Sub
            End If

            If isSelectable Then
                isControlKey = True
            End If

            If Not isControlKey And Not isShiftKey Then
                Call doClearAllSelectedVideoTagCategories(False, False)
            End If

            ' Anchor 3 with click 6 toggles positions 4, 5 and 6. Anchor 6 with click 3 toggles
            ' positions 3, 4 and 5.
            If isShiftKey And previousAnchor <> -1 Then
                Dim startToggle As Boolean = False

                For i = 2 To g_VideoTagCategory.Count
                    fid = stripCharacters(g_VideoTagCategory.Item(i)) & "_td"

                    If i = mposition Or i = previousAnchor Then
                        If startToggle = False Then
                            'start toggle
                            startToggle = True

                        Else
                            'end toggle
                            startToggle = False
                            If (i <> mposition) Then Exit For
                            doToggleVideoTagSelection(tagcategoryidx, i, fid)
                            Exit For
                        End If
                    End If

                    If startToggle And (i <> previousAnchor) Then
                        doToggleVideoTagSelection(tagcategoryidx, i, fid)
                    End If
                Next
            Else

                doToggleVideoTagSelection(tagcategoryidx, mposition, fid)

            End If

            previousAnchor = mposition
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' mposition is 0-based into l_videoFolderInfo.totalFolders, which holds both categories and
    ''' folders. Entries ending in EZFP_CATEGORY are categories; the rest are folder paths.
    ''' </summary>
    Public Sub doSelectVideoFolder(ByVal mposition As Integer, Optional ByVal isSelectable As Boolean = False)

        Dim itemcount As Integer = -1

        If mposition > l_videoFolderInfo.totalFolders.Count - 1 Then Exit Sub
        Dim id As String = l_videoFolderInfo.totalFolders.Item(mposition)

        ' g_VideoObjectContext becomes 0 for a category and 1 for a folder. Only the clicked entry
        ' decides this, even when a Shift range crosses both kinds.
        If id.EndsWith(EZFP_CATEGORY) Then
            g_VideoObjectContext = 0
            id = id.Replace(EZFP_CATEGORY, "")
        Else
            g_VideoObjectContext = 1
            ' EZFP_ROOT_FOLDER is removed and a slash is added through addSlash. The element id is
            ' then built from the result.
            id = addSlash(id.Replace(EZFP_ROOT_FOLDER, ""))
        End If
        Dim fid As String = stripCharacters(id) & "_td"
        Static previousAnchor As Integer = -1

        Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
        Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

        If isSelectable Then
            isControlKey = True
        End If

        If Not isControlKey And Not isShiftKey Then
            Call doClearAllSelectedVideoFolders(False, False)
        End If

        If isShiftKey And previousAnchor <> -1 Then
            Dim startToggle As Boolean = False
            ' itemcount starts at -1, so the first entry is 0 and matches the 0-based mposition
            ' and anchor. ToList walks a snapshot of the list.
            For Each f In l_videoFolderInfo.totalFolders.ToList
                itemcount += 1
                id = f
                ' Each entry goes through the same normalization as the clicked one, so its fid
                ' matches the id that the page element carries.
                If id.EndsWith(EZFP_CATEGORY) Then
                    id = id.Replace(EZFP_CATEGORY, "")
                Else
                    id = addSlash(id.Replace(EZFP_ROOT_FOLDER, ""))
                End If
                fid = stripCharacters(id) & "_td"

                If itemcount = mposition Or itemcount = previousAnchor Then
                    If startToggle = False Then
                        'start toggle
                        startToggle = True

                    Else
                        'end toggle
                        startToggle = False
                        If (itemcount <> mposition) Then Exit For
                        doToggleVideoFolderSelection(itemcount, fid)
                        Exit For
                    End If
                End If

                If startToggle = True Then
                    If ((itemcount <> previousAnchor)) Then
                        doToggleVideoFolderSelection(itemcount, fid)
                    End If
                End If

            Next
        Else

            doToggleVideoFolderSelection(mposition, fid)
        End If

        previousAnchor = mposition

    End Sub
    ''' <summary>
    ''' Mirror of doSelectVideoFolder for l_pictureFolderInfo, g_ImageObjectContext and WebBrowser2,
    ''' with its own anchor.
    ''' </summary>
    Public Sub doSelectImageFolder(ByVal mposition As Integer, Optional ByVal isSelectable As Boolean = False)

        Dim itemcount As Integer = -1

        If mposition > l_pictureFolderInfo.totalFolders.Count - 1 Then Exit Sub
        Dim id As String = l_pictureFolderInfo.totalFolders.Item(mposition)

        If id.EndsWith(EZFP_CATEGORY) Then
            g_ImageObjectContext = 0
            id = id.Replace(EZFP_CATEGORY, "")
        Else
            g_ImageObjectContext = 1
            id = addSlash(id.Replace(EZFP_ROOT_FOLDER, ""))
        End If
        Dim fid As String = stripCharacters(id) & "_td"
        Static previousAnchor As Integer = -1

        Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
        Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

        If isSelectable Then
            isControlKey = True
        End If

        If Not isControlKey And Not isShiftKey Then
            Call doClearAllSelectedImageFolders(False, False)
        End If

        If isShiftKey And previousAnchor <> -1 Then
            Dim startToggle As Boolean = False
            ' Anchor 1 with click 4 toggles entries 2, 3 and 4. Anchor 4 with click 1 toggles
            ' entries 1, 2 and 3.
            For Each f In l_pictureFolderInfo.totalFolders.ToList
                itemcount += 1
                id = f
                If id.EndsWith(EZFP_CATEGORY) Then
                    id = id.Replace(EZFP_CATEGORY, "")
                Else
                    id = addSlash(id.Replace(EZFP_ROOT_FOLDER, ""))
                End If
                fid = stripCharacters(id) & "_td"

                If itemcount = mposition Or itemcount = previousAnchor Then
                    If startToggle = False Then
                        'start toggle
                        startToggle = True

                    Else
                        'end toggle
                        startToggle = False
                        If (itemcount <> mposition) Then Exit For
                        doToggleImageFolderSelection(itemcount, fid)
                        Exit For
                    End If
                End If

                If startToggle = True Then
                    If ((itemcount <> previousAnchor)) Then
                        doToggleImageFolderSelection(itemcount, fid)
                    End If
                End If

            Next
        Else

            doToggleImageFolderSelection(mposition, fid)
        End If

        previousAnchor = mposition

    End Sub
#End Region

#Region "ToggleSelections"
    ''' <summary>
    ''' fid already ends in _td, and the selector adds another _td. Option code 5 is passed to
    ''' doImageTagCategoryOptions before the display refresh.
    ''' </summary>
    Private Sub doToggleImageTagSelection(ByRef tagcategoryidx As Integer, ByRef mposition As Integer, ByRef fid As String)

        execJSScript(WebBrowser2, "$('#" & fid & "_td').toggleClass('ezfp-image-item-selected');", False)
        doImageTagCategoryOptions(5, tagcategoryidx, mposition)
        doUpdateSelectedMediaDisplay(mediaTypes.imagetagcategory, False)

    End Sub
    Private Sub doToggleVideoTagSelection(ByRef tagcategoryidx As Integer, ByRef mposition As Integer, ByRef fid As String)

        execJSScript(WebBrowser1, "$('#" & fid & "_td').toggleClass('ezfp-image-item-selected');", False)
        doVideoTagCategoryOptions(5, tagcategoryidx, mposition)
        doUpdateSelectedMediaDisplay(mediaTypes.videotagcategory, False)

    End Sub
    ''' <summary>
    ''' mposition is the 0-based folder index. Option code 4 and the page's multi-folder flag for
    ''' this element go to doVideoFolderOptions.
    ''' </summary>
    Private Sub doToggleVideoFolderSelection(ByRef mposition As Integer, ByRef fid As String)

        execJSScript(WebBrowser1, "$('#" & fid & "_td').toggleClass('ezfp-image-item-selected');", False)
        doVideoFolderOptions(mposition, 4, (isSelectedFolderAMultiFolder(fid)), -1)
        doUpdateSelectedMediaDisplay(mediaTypes.videofolder, False)

    End Sub
    Private Sub doToggleImageFolderSelection(ByRef mposition As Integer, ByRef fid As String)

        execJSScript(WebBrowser2, "$('#" & fid & "_td').toggleClass('ezfp-image-item-selected');", False)
        doImageFolderOptions(mposition, 4, (isSelectedFolderAMultiFolder(fid)), -1)
        doUpdateSelectedMediaDisplay(mediaTypes.imagefolder, False)

    End Sub
    ''' <summary>
    ''' The browser is chosen by the global mediaType: WebBrowser1 for movies, otherwise
    ''' WebBrowser2. It does not depend on which list called. getFolderMulti's result is compared
    ''' late-bound, and only a value above 0 counts as multi.
    ''' </summary>
    Private Function isSelectedFolderAMultiFolder(ByRef fid As String) As Boolean
        Dim i As Object = If(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2).Document.InvokeScript("eval", {"getFolderMulti('" & fid & "');"})
        If i > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


    ''' <summary>
    ''' idx is a video grid row. typeofselect 1 is a right-button press and does nothing while more
    ''' than one row is selected. Value 3 is a mouse-down and clears any selection first. Value 9
    ''' acts as if Ctrl were held.
    ''' </summary>
    Public Sub doSelectMovie(ByVal idx As Integer, ByVal typeofselect As Integer)

        Dim isControlKey As Boolean = isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)
        Dim isShiftKey As Boolean = isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)

        Select Case typeofselect
            Case 1 ' RightBtnDown
                If videogrid_getSelectedGridRowsCount() > 1 Then Exit Sub
            Case 3 'mouse down
                If videogrid_getSelectedGridRowsCount() > 0 Then
                    Call doClearAllSelectedVideos(False)
                End If
            Case 9
                isControlKey = True

        End Select

        If Not isControlKey And Not isShiftKey Then
            If videogrid_getSelectedGridRowsCount() > 0 Then Call doClearAllSelectedVideos(False)
        End If

        ' The page's own select events are paused for the in-between rows. Only the last row is
        ' toggled with events back on and bListSelectionAllEvent cleared, so that row alone takes
        ' the normal per-row event path.
        If isShiftKey And g_SelectedVideoIndex <> -1 Then
            execJSScript(WebBrowser1, "doSetBypassSelectEvent(1);", True)

            ' The loop steps towards idx from either side and skips the anchor row. Anchor 3 with
            ' click 6 toggles 4 and 5 in bulk, then 6. Anchor 6 with click 3 toggles 5 and 4, then
            ' 3.
            For i = g_SelectedVideoIndex To idx Step (IIf(idx > g_SelectedVideoIndex, 1, -1))
                If i <> g_SelectedVideoIndex Then
                    If i = idx Then
                        execJSScript(WebBrowser1, "doSetBypassSelectEvent(0);", True)
                        bListSelectionAllEvent = False
                    Else
                        bListSelectionAllEvent = True
                    End If
                    videogrid_doToggleRowSelection(i, True, True, False)
                End If
            Next
            ' When idx equals the anchor, the loop never reaches the branch that resumes events,
            ' so events are resumed here.
            execJSScript(WebBrowser1, "doSetBypassSelectEvent(0);", True)
        Else
            videogrid_doToggleRowSelection(idx, True, True, False)
        End If
        bListSelectionAllEvent = False
        g_SelectedVideoIndex = idx

        ' Keyboard focus goes back to the grid page only when neither the maximized picture form
        ' nor the embedded player form is shown.
        If Not frmMaxPic.Visible And Not frmEmbeddedWMP.Visible Then
            execJSScript(WebBrowser1, "window.focus()", True)
        End If

    End Sub

    ''' <summary>
    ''' onlyIfNotCtrlOrShift is passed to isCtrlOrShiftPressed, and the call does nothing when that
    ''' returns True. With onlyifone set, nothing is cleared while more than one image is selected.
    ''' </summary>
    Public Sub doUnselectAllPictures(Optional ByVal onlyifone As Boolean = False, Optional ByVal onlyIfNotCtrlOrShift As Boolean = False)

        If isCtrlOrShiftPressed(onlyIfNotCtrlOrShift) = True Then Exit Sub
        If onlyifone And getSelectedImages_Count() > 1 Then Exit Sub

        bListSelectionAllEvent = True
        Try
            picturegrid_doClearSelectedRows()
            doUnhighlightAllMedia()
        Catch ex As Exception
        End Try
        ' The flag is reset after the Try, so a failed clear cannot leave bulk mode on.
        bListSelectionAllEvent = False

        doClearSelectableItems(WebBrowser2)
        doUpdateSelectedMediaDisplay(mediaTypes.picture, False)

    End Sub
#End Region

#Region "picture"

    ''' <summary>
    ''' Both selected and highlighted are cleared on every selected picture. A missing or empty
    ''' table does nothing.
    ''' </summary>
    Public Sub doClearSelectedImages()

        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then

                    For Each picture As pictures In tblPictures.FindAll(Function(t) t.selected)
                        picture.selected = False
                        picture.highlighted = False
                    Next
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns -1 when the table is missing or empty, when no picture has that ID, or when an
    ''' exception occurs.
    ''' </summary>
    Public Function doGetImageIndexById(ByVal id As Integer) As Integer

        Dim idx As Integer = -1
        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then

                    idx = tblPictures.FindIndex(Function(t) t.ID = id)

                End If
            End If
        Catch ex As Exception

        End Try
        Return idx


    End Function

    ''' <summary>
    ''' An idx out of range raises an exception that is swallowed, so the call does nothing.
    ''' </summary>
    Public Sub toggleHighlightedImage_ByIdx(ByVal idx As Integer, ByVal toggle As Boolean)
        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then
                    tblPictures.Item(idx).highlighted = toggle
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A picture that is selected while bListSelectionAllEvent is set is also highlighted.
    ''' Deselecting never clears the highlight.
    ''' </summary>
    Public Sub toggleSelectedImage_ByIdx(ByVal idx As Integer, ByVal toggle As Boolean)
        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then
                    tblPictures.Item(idx).selected = toggle
                    If toggle And bListSelectionAllEvent Then
                        tblPictures.Item(idx).highlighted = True
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' An unknown id gives FindIndex -1. Item(-1) then throws, and the swallowed exception makes
    ''' the call a no-op.
    ''' </summary>
    Public Sub toggleSelectedImage_ByID(ByVal id As Integer, ByVal toggle As Boolean)

        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then

                    Dim idx As Integer = tblPictures.FindIndex(Function(t) t.ID = id)
                    tblPictures.Item(idx).selected = toggle

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function getSelectedImages_ContainsID(ByVal id As Integer) As Boolean
        Dim retval As Boolean = False
        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then

                    ' True when a selected picture has this ID.
                    If tblPictures.Exists(Function(t) t.ID = id And t.selected) Then retval = True

                End If
            End If
        Catch ex As Exception

        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Sums filesize over the selected pictures. The result is 0 when the table is missing or
    ''' empty, and also when the sum throws.
    ''' </summary>
    Public Function getSelectedImages_Size() As Double

        Dim sumSize As Double = 0.0#
        Try
            If IsNothing(tblPictures) = False Then
                If tblPictures.Count > 0 Then

                    sumSize = tblPictures.FindAll(Function(t) t.selected).Sum(Function(t) t.filesize).Value

                End If
            End If
        Catch ex As Exception

        End Try
        Return sumSize
    End Function


#End Region


End Class
