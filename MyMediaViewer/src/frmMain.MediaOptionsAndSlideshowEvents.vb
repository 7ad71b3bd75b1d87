' Turns menu commands from the video pane (WebBrowser1) and the picture pane (WebBrowser2) into
' settings-checkbox toggles, saved config values, sort changes and injected JavaScript that
' switches each page between detail, thumbnail and grid views. Each view switch first records the
' previous view so it can choose the transition steps, then updates the JavaScript page variable,
' container visibility, nice-scroll bars and isotope layout, then regenerates the page-view menu
' HTML and writes it into the page. Picture commands that these handlers don't match, and
' slideshow requests, are not run directly. They are stored in ezfpImageNavigationData or
' ezfpSlideshowEventData and tmrNavImages is enabled, so they are acted on later.
#Region "Imports directives"
Imports System.Text
#End Region

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' Dispatches on the lowercased option, so matching ignores case; any option not listed is
    ''' forwarded to doMovieNavigate with 10, while "vidoptions" is forwarded with 15.
    ''' </summary>
    Public Sub doMovieOptions(ByVal opt As String)
        Select Case LCase(opt)
            Case "toggletitle"
                frmSettings.chkDisplayVideoTitle.Checked = Not frmSettings.chkDisplayVideoTitle.Checked
            Case "toggledetailfields"
                doToggleDetailFieldSelect(WebBrowser1)
            Case "videocategoryzoomthumbnail"
                frmSettings.chkClipVideoCategoryThumbnail.Checked = Not frmSettings.chkClipVideoCategoryThumbnail.Checked
            Case "videofolderzoomthumbnail"
                frmSettings.chkClipVideoFolderThumbnail.Checked = Not frmSettings.chkClipVideoFolderThumbnail.Checked
            Case "videofolderfullpath"
                frmSettings.chkVideoFullPath.Checked = Not frmSettings.chkVideoFullPath.Checked
            Case "alwaysgeneratevideoscenes"
                ' Toggles the stored value: an empty value becomes "X", and any non-empty value
                ' (not only "X") becomes empty.
                setConfigValueByParam("alwaysgeneratevideoscenes", If(getConfigValueByParam("alwaysgeneratevideoscenes") = "", "X", ""))
            Case "tooltip"
            Case "vidiso"
                ' The flag is flipped in memory and saved before the page layout is rebuilt to use
                ' it.
                g_UseVideoISOLayout = Not g_UseVideoISOLayout
                setConfigValueByParam("usevidisolayout", g_UseVideoISOLayout)
                doRebuildPageLayout()
            Case "vidoptions"
                doMovieNavigate(15, opt)
            Case "pageview1", "pageview2", "pageview3"
                Dim strBuff As New StringBuilder
                Dim menuHtml As String = ""
                ' The previous view is kept so the branches below can run only the steps needed to
                ' leave that view.
                Dim lastView As Integer = videoPageView
                ' The option's digit becomes the view number through implicit conversion, e.g.
                ' "PageView2" lowercases to "pageview2", leaves "2", and is stored as 2.
                videoPageView = LCase(opt).Replace("pageview", "")
                setConfigValueByParam("videopageview", CStr(videoPageView))
                doCancelVideoHoverThumbPreview()
                ' Keeps the page's own view variable in step with videoPageView, so page-side code
                ' sees the same view.
                execJSScript(WebBrowser1, "ezfp_page_view = " & videoPageView & ";")
                execJSScript(WebBrowser1, "HideMenu('pageviewmenu');")
                ' Choosing the view that is already active skips the inner transition steps but
                ' still runs the show/hide calls after them, the resize and the menu refresh.
                Select Case videoPageView
                    Case 1
                        ' Coming from detail view only marks the view as changed and swaps
                        ' thumbnails in; coming from grid view must also hide the grid, restore
                        ' the main container and move nice-scroll from the grid viewport back to
                        ' the main container.
                        Select Case lastView
                            Case 2
                                bEZFPVideoViewChanged = True
                                execJSScript(WebBrowser1, "ezfpShowVideoThumbnails();", True)
                                doHighlightFirstSelectedMovie()
                            Case 3
                                execJSScript(WebBrowser1, "$('#gridcontainer').hide();", True)
                                execJSScript(WebBrowser1, "$('#maincontainer').show();", True)
                                execJSScript(WebBrowser1, "$('.viewthumbnails').show();", True)
                                execJSScript(WebBrowser1, "ezfpShowVideoThumbnails();", True)
                                execJSScript(WebBrowser1, "formatVideoTitle();", True)
                                If frmSettings.chkSmoothScrolling.Checked Then
                                    execJSScript(WebBrowser1, "$('.slick-viewport').getNiceScroll().hide();", True)
                                    execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().show();", True)
                                End If
                                doHighlightSelectedMovieThumbs()
                        End Select
                        ' Views 1 and 2 run the same steps except for this line: view 1 shows the
                        ' .ezfp-vdetails elements and view 2 hides them.
                        execJSScript(WebBrowser1, "$('.ezfp-vdetails').show();")
                        execJSScript(WebBrowser1, "$('#video-grid-fields-row').hide();", True)
                        execJSScript(WebBrowser1, "$('#video-detail-fields-row').show();", True)
                        toggleVideonameView()
                        ' Item sizes change when details are shown or hidden, so an isotope layout
                        ' is recalculated only when that layout is in use.
                        If g_UseVideoISOLayout Then
                            execJSScript(WebBrowser1, "$('#container').isotope('reLayout');")
                        End If
                    Case 2
                        Select Case lastView
                            Case 1
                                bEZFPVideoViewChanged = True
                                execJSScript(WebBrowser1, "ezfpShowVideoDetails();", True)
                                doHighlightFirstSelectedMovie()
                            Case 3
                                execJSScript(WebBrowser1, "$('#gridcontainer').hide();", True)
                                execJSScript(WebBrowser1, "$('#maincontainer').show();", True)
                                execJSScript(WebBrowser1, "$('.viewthumbnails').show();", True)
                                execJSScript(WebBrowser1, "ezfpShowVideoDetails();", True)
                                execJSScript(WebBrowser1, "formatVideoTitle();", True)
                                If frmSettings.chkSmoothScrolling.Checked Then
                                    execJSScript(WebBrowser1, "$('.slick-viewport').getNiceScroll().hide();", True)
                                    execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().show();", True)
                                End If
                                doHighlightSelectedMovieThumbs()
                        End Select
                        execJSScript(WebBrowser1, "$('.ezfp-vdetails').hide();")
                        execJSScript(WebBrowser1, "$('#video-grid-fields-row').hide();", True)
                        execJSScript(WebBrowser1, "$('#video-detail-fields-row').show();", True)
                        toggleVideonameView()
                        If g_UseVideoISOLayout Then
                            execJSScript(WebBrowser1, "$('#container').isotope('reLayout');")
                        End If
                    Case 3
                        ' Entering grid view hides the main container and thumbnails, hides the
                        ' back-to-top button, swaps the field rows and hands nice-scroll to the
                        ' grid viewport; choosing grid again while already in grid changes nothing
                        ' here.
                        If lastView <> 3 Then
                            execJSScript(WebBrowser1, "$('#maincontainer').hide();", True)
                            execJSScript(WebBrowser1, "$('.viewthumbnails').hide();", True)
                            execJSScript(WebBrowser1, "$('#back_to_top_btn').css('visibility','hidden');", True)
                            execJSScript(WebBrowser1, "$('#video-grid-fields-row').show();", True)
                            execJSScript(WebBrowser1, "$('#video-detail-fields-row').hide();", True)
                            execJSScript(WebBrowser1, "$('#gridcontainer').show();", True)
                            If frmSettings.chkSmoothScrolling.Checked Then
                                execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().hide();", True)
                                execJSScript(WebBrowser1, "$('.slick-viewport').getNiceScroll().show();", True)
                            End If
                            execJSScript(WebBrowser1, "resizeMe();", True)
                            doHighlightFirstSelectedMovie()
                        End If
                End Select
                ' Runs for every page view, so entering grid view calls resizeMe twice, once
                ' inside the branch and once here.
                execJSScript(WebBrowser1, "resizeMe();", True)
                ' Regenerates the menu so it reflects the new view; the picture version of this
                ' code passes 3 instead of 2.
                buildPageViewMenu(strBuff, 2)
                menuHtml = strBuff.ToString()
                ' Backslashes are doubled before quotes are escaped, so the backslashes added for
                ' quotes are not doubled again; e.g. a'b\c becomes a'b\\c and then a\'b\\c, which
                ' is safe inside the single-quoted JavaScript string below.
                menuHtml = Replace(menuHtml, "\", "\\")
                menuHtml = Replace(Replace(menuHtml, "'", "\'"), """", "\""")
                execJSScript(WebBrowser1, "document.getElementById('pageviewmenudiv').innerHTML = '" & menuHtml & "';", True)
                strBuff.Clear()
                strBuff = Nothing
            Case Else
                doMovieNavigate(10, opt)
        End Select
    End Sub

    ''' <summary>
    ''' Switches the picture page out of grid view into one of two list layouts: cmd 0 sets the page
    ''' variable to 1, hides inline elements, turns borders off and shows .ezfp-idetails; cmd 1 sets
    ''' it to 2 and reverses those class swaps. The two field-row lines at the end run for any cmd,
    ''' including values other than 0 and 1.
    ''' </summary>
    Private Sub doImageViewToggle(ByVal cmd As Integer)
        Select Case cmd
            Case 0 'single image view
                execJSScript(WebBrowser2, "picturepageview = 1;", True)
                ' Each matching element has one class replaced by its partner class, so running
                ' the same command twice leaves the page unchanged.
                execJSScript(WebBrowser2, "$('.elemdisplayinline').each(function(){ $(this).removeClass('elemdisplayinline'); $(this).addClass('elemdisplaynone'); });", True)
                execJSScript(WebBrowser2, "$('.imageadvborderon').each(function(){ $(this).removeClass('imageadvborderon'); $(this).addClass('imageadvborderoff'); });", True)
                execJSScript(WebBrowser2, "$('#gridcontainer').hide();", True)
                execJSScript(WebBrowser2, "$('#maincontainer').show();", True)
                execJSScript(WebBrowser2, "$('.viewthumbnails').show();", True)
                If frmSettings.chkSmoothScrolling.Checked Then
                    execJSScript(WebBrowser2, "$('.slick-viewport').getNiceScroll().hide();", True)
                    execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().show();", True)
                End If
                If g_UseImageISOLayout Then
                    ' The try/catch keeps a JavaScript error from isotope's reLayout inside the
                    ' page.
                    execJSScript(WebBrowser2, "try{$('#container').isotope('reLayout');}catch(e){}", True)
                End If
                execJSScript(WebBrowser2, "$('.ezfp-idetails').show();")
            Case 1 'single image thumb view
                execJSScript(WebBrowser2, "picturepageview = 2;", True)
                execJSScript(WebBrowser2, "$('.elemdisplaynone').each(function(){ $(this).removeClass('elemdisplaynone'); $(this).addClass('elemdisplayinline'); });", True)
                execJSScript(WebBrowser2, "$('.imageadvborderoff').each(function(){ $(this).removeClass('imageadvborderoff'); $(this).addClass('imageadvborderon'); });", True)
                execJSScript(WebBrowser2, "$('#gridcontainer').hide();", True)
                execJSScript(WebBrowser2, "$('#maincontainer').show();", True)
                execJSScript(WebBrowser2, "$('.viewthumbnails').show();", True)
                If frmSettings.chkSmoothScrolling.Checked Then
                    execJSScript(WebBrowser2, "$('.slick-viewport').getNiceScroll().hide();", True)
                    execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().show();", True)
                End If
                If g_UseImageISOLayout Then
                    execJSScript(WebBrowser2, "try{$('#container').isotope('reLayout');}catch(e){}", True)
                End If
                execJSScript(WebBrowser2, "$('.ezfp-idetails').hide();", True)
        End Select
        execJSScript(WebBrowser2, "$('#image-grid-fields-row').hide();", True)
        execJSScript(WebBrowser2, "$('#image-detail-fields-row').show();", True)
    End Sub

    ''' <summary>
    ''' Hides the page-view menu before any branch runs; an option that matches none of the cases
    ''' still resizes the page and rebuilds the menu.
    ''' </summary>
    Public Sub doPictureViewOptions(ByVal opt As String)
        Dim strBuff As New StringBuilder
        Dim menuHtml As String = ""
        Dim lastView As Integer = imagePageView
        execJSScript(WebBrowser2, "HideMenu('pageviewmenu');")

        Select Case LCase(opt)
            Case "pageview1"
                imagePageView = 1
                ' Only the list views set bEZFPImageViewChanged; the grid branch below does not.
                bEZFPImageViewChanged = True
                setConfigValueByParam("picturepageview", CStr(imagePageView))
                doImageViewToggle(0)
                ' Thumbnail highlighting is restored only when leaving grid view, because the list
                ' views share the same container.
                If lastView = 3 Then
                    doHighlightSelectedPictureThumbs()
                End If
            Case "pageview2"
                imagePageView = 2
                bEZFPImageViewChanged = True
                setConfigValueByParam("picturepageview", CStr(imagePageView))
                doImageViewToggle(1)
                If lastView = 3 Then
                    doHighlightSelectedPictureThumbs()
                End If
            Case "pageview3"
                imagePageView = 3
                setConfigValueByParam("picturepageview", CStr(imagePageView))
                execJSScript(WebBrowser2, "picturepageview = 3;", True)
                If lastView <> 3 Then
                    execJSScript(WebBrowser2, "$('#maincontainer').hide();", True)
                    execJSScript(WebBrowser2, "$('#gridcontainer').show();", True)
                    execJSScript(WebBrowser2, "$('.viewthumbnails').hide();", True)
                    execJSScript(WebBrowser2, "$('#back_to_top_btn').css('visibility','hidden');", True)
                    If frmSettings.chkSmoothScrolling.Checked Then
                        execJSScript(WebBrowser2, "$('#maincontainer').getNiceScroll().hide();", True)
                        execJSScript(WebBrowser2, "$('.slick-viewport').getNiceScroll().show();", True)
                    End If
                    execJSScript(WebBrowser2, "$('#image-grid-fields-row').show();", True)
                    execJSScript(WebBrowser2, "$('#image-detail-fields-row').hide();", True)
                    ' When images are selected, the grid scrolls to the row of the first selected
                    ' entry in tblPictures, found by mapping its ID to an index; otherwise it
                    ' scrolls to currentImagePagePosition.
                    If getSelectedImages_Count() > 0 Then
                        execJSScript(WebBrowser2, "doScrollRowIntoView(" & doGetImageIndexById(tblPictures.Find(Function(p) p.selected).ID) & ");", True)
                    Else
                        execJSScript(WebBrowser2, "doScrollRowIntoView(" & currentImagePagePosition & ");", True)
                    End If
                End If
        End Select

        execJSScript(WebBrowser2, "resizeMe();", True)
        buildPageViewMenu(strBuff, 3)
        menuHtml = strBuff.ToString()
        menuHtml = Replace(menuHtml, "\", "\\")
        menuHtml = Replace(Replace(menuHtml, "'", "\'"), """", "\""")
        execJSScript(WebBrowser2, "document.getElementById('pageviewmenudiv').innerHTML = '" & menuHtml & "';", True)
        strBuff.Clear()
        strBuff = Nothing
    End Sub

    ''' <summary>
    ''' Runs picture-pane commands by number: layout switches, sorting, search saving, settings
    ''' toggles and folder creation; any number not matched is handed to tmrNavImages.
    ''' </summary>
    Public Sub doPictureOptions(ByVal cmd As Integer)
        Dim imgsort As module2.mediaSort
        Select Case cmd
            Case 0
                ' The flag is set before the layout update in both layout cases.
                bChangingPictureISOLayout = True
                doUpdatePictureLayout(False)
            Case 1
                bChangingPictureISOLayout = True
                doUpdatePictureLayout(True)
            Case 4 To 7, 11 To 14, 100
                Dim i As Integer = 0
                Dim sorts() As String
                ' Sorting is refused while duplicates are shown; the user gets a message and
                ' nothing changes.
                If bFindImgDuplicates Then
                    frmEZFPMessageBox.showEZFPMsgBox("Sorting is disabled when viewing duplicates", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    Exit Sub
                Else
                    ' A single valid folder starts from that folder's own sort, read through the
                    ' first entry's path; otherwise it starts from a copy of the global image
                    ' sort.
                    If isValidSingleImageFolder() Then
                        imgsort = getMediaFolderSortParams(EZFPCurrentMediaInfo_Images.Values(0).path, mediaTypes.picture)
                    Else
                        imgsort.key = g_imagesort.key
                        imgsort.asc = g_imagesort.asc
                    End If

                    ' Command 100 only reverses the direction and keeps the current key.
                    If cmd = 100 Then
                        imgsort.asc = Not imgsort.asc
                    Else
                        ' The two lists are parallel: the position of cmd in the number list picks
                        ' the key at the same position. For example, cmd 5 is at position 3 and
                        ' picks "filename". If "filename" is already the key, the direction flips;
                        ' otherwise the key changes and the previous direction is kept. Every
                        ' number in the Case line above appears in the list, so a key is always
                        ' found.
                        sorts = Split("id:filedate:dimensions:filename:filesize:fullpath:rating:type", ":")
                        For Each sort In Split("11:4:12:5:6:13:7:14", ":")
                            If CInt(sort.ToString) = cmd Then
                                If imgsort.key = sorts(i) Then
                                    imgsort.asc = Not imgsort.asc
                                Else
                                    imgsort.key = sorts(i)
                                End If
                                Exit For
                            Else
                                i += 1
                            End If
                        Next
                    End If

                    ' The result is saved where it came from: a folder sort goes to
                    ' doAddFolderSortPath with the direction as 1 or 0, and the global sort goes
                    ' to config as key and Boolean text, e.g. "filename:True".
                    If isValidSingleImageFolder() Then
                        g_imagecustomsort.key = imgsort.key
                        g_imagecustomsort.asc = imgsort.asc
                        doAddFolderSortPath(EZFPCurrentMediaInfo_Images.Values(0).path, mediaTypes.picture, g_imagecustomsort.key, If(g_imagecustomsort.asc, 1, 0))
                    Else
                        g_imagesort.key = imgsort.key
                        g_imagesort.asc = imgsort.asc
                        setConfigValueByParam("picturesort", g_imagesort.key & ":" & g_imagesort.asc)
                    End If
                    ' The display is re-sorted after the new sort has been stored.
                    doApplyImageSortToDisplay("", True)
                End If
            ' Command 8 is matched here so it never reaches the navigation timer below.
            Case 8
            Case 10
                saveSearchCriteria("", False)
            Case 30
                frmSettings.chkPictureFullPath.Checked = Not frmSettings.chkPictureFullPath.Checked
            Case 31
                frmSettings.chkFolderOnlyLastSubfolder.Checked = Not frmSettings.chkFolderOnlyLastSubfolder.Checked
            Case 32
                frmSettings.chkAnimatedGif.Checked = Not frmSettings.chkAnimatedGif.Checked
            Case 33
                frmSettings.chkClipCategoryThumbnail.Checked = Not frmSettings.chkClipCategoryThumbnail.Checked
            Case 34
                frmSettings.chkClipFolderThumbnail.Checked = Not frmSettings.chkClipFolderThumbnail.Checked
            Case 35
                doToggleDetailFieldSelect(WebBrowser2)
            Case 36
                ' Needs at least one navigation entry; the new folder is made under the last
                ' entry's path, and the view is refreshed only if createNewFolder returns True.
                If IsNothing(imgnavigationObj) = False AndAlso imgnavigationObj.Count > 0 Then
                    If createNewFolder(imgnavigationObj(imgnavigationObj.Count - 1).fpath) Then
                        doRefreshMultiFolder(True)
                    End If
                End If
            Case Else
                ' Navigation is not run here: the key is stored and the timer is enabled, so the
                ' work happens on a later tick.
                ezfpImageNavigationData.key = cmd
                tmrNavImages.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Acts on the command and data last stored by doRaiseSlideshowEvent; command 4 converts the
    ''' data with CInt, so text that is not a number raises an error, and unknown commands only hide
    ''' the menu.
    ''' </summary>
    Public Sub doProcessSlideshowEvent()
        doHideSlideShowMenu()
        Select Case ezfpSlideshowEventData.cmd
            Case 1
                execPageSlideshow()
            Case 2
                doImageFolderOptions(-1, 5, False, -1)
            Case 3
                doPlayLastSlideshow()
            Case 4
                doUserSelectSlideshow(CInt(ezfpSlideshowEventData.data))
            Case 5
                doConfigureSlideshows()
            Case Else
                'do nothing
        End Select
    End Sub

    ''' <summary>
    ''' Stores the slideshow command in shared fields, sets the navigation key to 2000 and enables
    ''' tmrNavImages, the same hand-off used for unmatched picture commands. If this is called again
    ''' before those values are used, the earlier command and data are overwritten.
    ''' </summary>
    Public Sub doRaiseSlideshowEvent(ByVal cmd As Integer, Optional ByVal data As String = "")
        doHideSlideShowMenu()
        ezfpSlideshowEventData.cmd = cmd
        ezfpSlideshowEventData.data = data
        ezfpImageNavigationData.key = 2000
        tmrNavImages.Enabled = True
    End Sub

End Class
