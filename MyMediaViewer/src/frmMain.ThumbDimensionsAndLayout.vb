' Drives the embedded web pages that show video and picture thumbnails. It toggles header elements
' through jQuery scripts, writes folder paths into a temporary SQL table for slideshows, and
' maintains favorite folders and cached folder counts. A BackgroundWorker builds missing video
' thumbnails listed in the shared g_videoThumbnailDict and reports each finished item so the UI
' thread can swap the image source on the page; it restarts itself from RunWorkerCompleted while
' unfinished entries remain. doCalculateFolderThumbDimensions and
' doCalculateCategoryThumbDimensions read a thumb's size and normalise it against a base size and
' the page's thumb-size percentage. Both then pass through
' doCalculateCategoryFolderThumbnailDimensions, which returns display size, clip rectangle and
' offsets through ByRef parameters, while the layout menu handlers store a choice and rebuild the
' current page.
Imports System.Drawing.Imaging
Imports System.IO
Imports MediaInfoNET

Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Dialogs.Controls

Imports WMPLib


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Global Variables - GUI Controls"

    ' Sizes of the image category and folder thumbnails at 100%: 180, kept by the thumb size menus.
    Private ezfpImageCategoriesThumbnailSize As Integer = 180
    ''' <summary>
    ''' The folder base size is the side of the square display box before the percentage scaling in
    ''' doCalculateFolderThumbDimensions, and also the minimum short side a folder thumb is enlarged
    ''' to; the category value above plays the same two roles in doCalculateCategoryThumbDimensions.
    ''' </summary>
    Private ezfpImageFoldersThumbnailSize As Integer = 180

#End Region


#Region "Form Procedures"

    '********* VIDEO PAGE COMMON ITEMS
    Private Sub toggleHeaderVideoFolderSelectedDisplay()
        ' With any folder selected, the selected-folders marker is shown inline and the "show all"
        ' link loses its 15px left margin, so the header keeps roughly the same spacing either
        ' way.
        If g_selectedVideoFolders.Count > 0 Then
            WebBrowser1.execJSScript("$('#ezfp-selected-folders').css('display', 'inline');")
            WebBrowser1.execJSScript("$('#ezfp-showall-videos').css('margin-left', '0px');")
        Else
            WebBrowser1.execJSScript("$('#ezfp-selected-folders').css('display', 'none');")
            WebBrowser1.execJSScript("$('#ezfp-showall-videos').css('margin-left', '15px');")
        End If

        ' The tooltip text is placed inside a single-quoted JavaScript string, so the attribute is
        ' set to whatever getSelectedMediaTooltip returns for the current selection.
        WebBrowser1.execJSScript("$('#ezfp-showall-videos').attr('title', '" + getSelectedMediaTooltip(mediaTypes.videofolder, 0) + "');")
    End Sub

    Private Sub toggleHeaderImageFolderSelectedDisplay()
        ' Same toggle as the video header, but the margin is moved on the slideshow link, and the
        ' slideshow and show-all links get tooltips from the two different second arguments 0 and
        ' 1.
        If g_selectedImageFolders.Count > 0 Then
            WebBrowser2.execJSScript("$('#ezfp-slideshow-folders').css('margin-left', '0px');")
            WebBrowser2.execJSScript("$('#ezfp-selected-folders').css('display', 'inline');")
        Else
            WebBrowser2.execJSScript("$('#ezfp-slideshow-folders').css('margin-left', '15px');")
            WebBrowser2.execJSScript("$('#ezfp-selected-folders').css('display', 'none');")
        End If

        WebBrowser2.execJSScript("$('#ezfp-slideshow-folders').attr('title', '" + getSelectedMediaTooltip(mediaTypes.imagefolder, 0) + "');")
        WebBrowser2.execJSScript("$('#ezfp-showall-images').attr('title', '" + getSelectedMediaTooltip(mediaTypes.imagefolder, 1) + "');")
    End Sub

    Private Sub doInsertFolderInSlideshowTempTable(ByVal fpath As String, ByVal usewildcard As Boolean)
        ' The root and multi-folder marker strings are stripped so only the real path is stored.
        fpath = fpath.Replace(EZFP_ROOT_FOLDER, "")
        fpath = fpath.Replace(EZFP_MULTI_FOLDER, "")
        ' A trailing backslash makes the stored value end at a folder boundary, so that with the
        ' wildcard a prefix such as C:\Pics\A\ cannot also match C:\Pics\AB.
        If Not fpath.EndsWith("\") Then fpath &= "\"
        ' Setting keywords on the slideshow SQL object to this fixed marker goes with filling
        ' tmp_keyword2; it is set on every insert, so repeated calls are harmless.
        ezfpSQLObjectSlideshow.keywords = "{HASDATA}"
        ' Single quotes are doubled to keep the path inside the SQL literal; when usewildcard is
        ' set, the value ends in the SQL wildcard %, e.g. C:\Pics\ becomes 'C:\Pics\%'.
        ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ('" + Replace(fpath, "'", "''") & IIf(usewildcard, "%", "") & "')")
    End Sub

#End Region


#Region "VIDEO THUMBNAILS WORKER"

    ''' <summary>
    ''' Runs off the UI thread. It reads the shared dictionary, creates missing thumbnails, resizes
    ''' them, and hands each finished object to ProgressChanged through ReportProgress.
    ''' </summary>
    Private Sub bgwVideoThumbnailGenerator_DoWork(ByVal sender As System.Object, _
                                                  ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles bgwVideoThumbnailGenerator.DoWork

        If g_videoThumbnailDict.Count > 0 Then
            Dim bMoreTasks As Boolean = True
            ' Passes repeat until one pass finds no unfinished entry, so entries added to the
            ' dictionary during a pass are still picked up by the next pass.
            While bMoreTasks
                bMoreTasks = False

                ' Iterating a ToList snapshot lets the dictionary be written to (and added to)
                ' while the loop runs, without invalidating the enumeration.
                For Each obj As videoThumbnailObject In g_videoThumbnailDict.Values.ToList
                    If obj.completed = False Then
                        bMoreTasks = True
                        ' The entry is marked completed before any work, so a failed generation is
                        ' not retried in a later pass or by the restart in RunWorkerCompleted.
                        obj.completed = True

                        ' The source thumbnail is only extracted from the video when its file is
                        ' absent; the second File.Exists then covers both the old file and a
                        ' freshly generated one.
                        If Not File.Exists(obj.thumbname) Then
                            g_VideoThumbnailTools.getVideoThumbnail(obj.videoname, obj.movieID, True, "")
                        End If

                        If File.Exists(obj.thumbname) Then
                            Dim thumbname, newthumbname As String
                            Dim intSpecifiedWidth, intSpecifiedHeight As Integer
                            Dim sigma As Double
                            Dim doNotEnlargeIfSmaller, allowDistortion As Boolean
                            Dim g_Bitmap As Bitmap = Nothing
                            Dim intLeft As Integer
                            Dim intContainerWidth, intContainerHeight As Integer
                            Dim clipThumbnail As Boolean
                            Dim shrinkIfLarger As Boolean
                            Dim isGif As Boolean

                            ' ResizeImage reads the generated thumb and writes the resized copy to
                            ' newthumbname, the file ProgressChanged later points the page at; the
                            ' target container is the entry's twidth x theight.
                            thumbname = obj.thumbname
                            newthumbname = obj.newthumbname
                            intContainerWidth = obj.twidth
                            intContainerHeight = obj.theight

                            ' Fixed settings for every video thumb: sigma 0, no clipping, no
                            ' distortion, enlarging allowed (doNotEnlargeIfSmaller False) and
                            ' shrinkIfLarger True, not treated as GIF.
                            sigma = 0
                            intSpecifiedWidth = 0
                            intSpecifiedHeight = 0
                            intLeft = 0
                            doNotEnlargeIfSmaller = False
                            clipThumbnail = False
                            allowDistortion = False
                            shrinkIfLarger = True
                            isGif = False

                            ResizeImage(thumbname, newthumbname, sigma, doNotEnlargeIfSmaller, _
                                        obj.width, obj.height, intLeft, _
                                        clipThumbnail, intSpecifiedWidth, _
                                        intSpecifiedHeight, allowDistortion, g_Bitmap, _
                                        intContainerWidth, intContainerHeight, False, _
                                        False, shrinkIfLarger, isGif, -1, False, False)
                        End If

                        ' Writes the entry back under its movieID key, so the completed flag is
                        ' stored in the dictionary even if the entry was replaced or removed
                        ' meanwhile.
                        g_videoThumbnailDict(obj.movieID) = obj

                        bgwVideoThumbnailGenerator.ReportProgress(1, obj)
                    End If

                    ' Cancellation is checked after every entry and again after the pass, so a
                    ' cancel request stops within one thumbnail; e.Cancel then tells
                    ' RunWorkerCompleted the run was cancelled.
                    If bgwVideoThumbnailGenerator.CancellationPending Then Exit For
                Next

                If bgwVideoThumbnailGenerator.CancellationPending Then Exit While
            End While
            If bgwVideoThumbnailGenerator.CancellationPending Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It refreshes the page image for the reported movie through the page's
    ''' update_ezfp_image_src function, guarded by a jQuery existence check, then sets the
    ''' "g"-prefixed image's src to the new thumb's file URI.
    ''' </summary>
    Private Sub bgwVideoThumbnailGenerator_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwVideoThumbnailGenerator.ProgressChanged
        Try
            If Not bgwVideoThumbnailGenerator.CancellationPending Then
                Dim obj As videoThumbnailObject = DirectCast(e.UserState, videoThumbnailObject)
                ' Building a Uri turns the local path into a file: URI the web page can load; a
                ' path the Uri constructor rejects throws, and the empty Catch then skips the
                ' update for that item.
                Dim xuri As New Uri(obj.newthumbname)

                WebBrowser1.execJSScript("if($(""#" + obj.movieID + "_img"")){update_ezfp_image_src(" + obj.movieID + ", " & obj.idx & ", false);}")
                WebBrowser1.execJSScript("$(""#g" + obj.movieID + "_img"").attr(""src"",""" + xuri.ToString + """);")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restarts the worker when entries are still unfinished, e.g. ones added after DoWork's last
    ''' pass; otherwise it empties the dictionary and calls
    ''' doStartVideoThumbnailBackgroundProcess(False).
    ''' </summary>
    Private Sub bgwVideoThumbnailGenerator_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVideoThumbnailGenerator.RunWorkerCompleted
        If Not e.Cancelled Then
            Dim bMoreTasks As Boolean = False

            For Each obj As videoThumbnailObject In g_videoThumbnailDict.Values.ToList
                If Not obj.completed Then
                    bMoreTasks = True
                    Exit For
                End If
            Next

            If bMoreTasks Then
                ' Exit Sub skips the clear and the final call, so the dictionary and the process
                ' state stay as they are while the new run works.
                bgwVideoThumbnailGenerator.RunWorkerAsync()
                Exit Sub
            Else
                g_videoThumbnailDict.Clear()
            End If
        Else
            ' After a cancel, pending work is dropped rather than resumed.
            g_videoThumbnailDict.Clear()
        End If

        doStartVideoThumbnailBackgroundProcess(False)
    End Sub

    ''' <summary>
    ''' Preloads the following image page in the background after the guards pass: init finished,
    ''' caching enabled, not in movie mode, not page view 3, and not already on the last page.
    ''' </summary>
    Sub doCacheNextImagePage()
        If Not bLoadInitComplete Then Exit Sub
        If Not g_imageDisplayObject.chkImagePageCaching Then Exit Sub
        If mediaType = mediaTypes.movies Then Exit Sub
        If imagePageView = 3 Then Exit Sub

        If g_imageDisplayObject.page >= g_imageDisplayObject.totalpages Then Exit Sub

        ' RunWorkerAsync throws while the worker is busy, so this waits for the current page load;
        ' DoEvents keeps the message loop running so the worker's completion events on the UI
        ' thread can still fire.
        While bgwLoadImagePage.IsBusy
            DoEvents(False)
        End While

        ' The page number is advanced before the worker starts, so the worker loads page+1; e.g.
        ' page 2 of 5 becomes 3.
        g_imageDisplayObject.page += 1
        bgwLoadImagePage.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Video counterpart of doCacheNextImagePage, also skipped while a playlist or video clips are
    ''' shown.
    ''' </summary>
    Sub doCacheNextVideoPage()
        If Not bLoadInitComplete Then Exit Sub
        If Not g_videoDisplayObject.chkVideoPageCaching Then Exit Sub
        If bShowingPlaylist Then Exit Sub
        If bShowingVideoClips Then Exit Sub
        If mediaType = mediaTypes.pictures Then Exit Sub
        If videoPageView = 3 Then Exit Sub

        If g_videoDisplayObject.page >= g_videoDisplayObject.totalpages Then Exit Sub
        ' cachedPageColl is keyed by page number, so each page is requested for caching at most
        ' once; the key is added before the worker starts.
        If g_videoDisplayObject.cachedPageColl.Contains(g_videoDisplayObject.page + 1) Then Exit Sub

        While bgwLoadVideoPage.IsBusy
            DoEvents(False)
        End While

        g_videoDisplayObject.page += 1
        g_videoDisplayObject.cachedPageColl.Add(g_videoDisplayObject.page, g_videoDisplayObject.page)

        bgwLoadVideoPage.RunWorkerAsync()
    End Sub

    Private Sub doStartVideoFPSworker()
        ' Starts the frame-rate worker only when there is queued work and it is not already
        ' running, so repeated calls are harmless.
        If g_videoFPSDict.Count > 0 Then
            If bgwVideoFPSGenerator.IsBusy = False Then
                bgwVideoFPSGenerator.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub doClearVideoCategoryCache()
        ' Walks the keys backwards because each Remove shifts later indexes down; a forward loop
        ' would skip the key after each removal.
        For i As Integer = g_vidFolderCount.Count - 1 To 0 Step -1
            ' Only entries whose key contains the EZFP_CATEGORY marker are dropped; plain folder
            ' counts stay cached.
            If g_vidFolderCount.Keys(i).Contains(EZFP_CATEGORY) Then
                g_vidFolderCount.Remove(g_vidFolderCount.Keys(i))
            End If
        Next
    End Sub

    Private Sub doClearCategoryCache()
        ' Picture counterpart of doClearVideoCategoryCache; the same backward walk over
        ' g_imgFolderCount removes keys containing EZFP_CATEGORY.
        For i As Integer = g_imgFolderCount.Count - 1 To 0 Step -1
            If g_imgFolderCount.Keys(i).Contains(EZFP_CATEGORY) Then
                g_imgFolderCount.Remove(g_imgFolderCount.Keys(i))
            End If
        Next
    End Sub

    Sub doRefreshCategoryContent(ByVal category As String)
        ' Clears the category's needs-refresh flag and then calls refreshNewFolders for it; the
        ' video version below only clears the flag.
        setPictureCategoryNeedsRefreshed(category, False)
        refreshNewFolders(category, False)
    End Sub

    Sub doRefreshVideoCategoryContent(ByVal category As String)
        setVideoCategoryNeedsRefreshed(category, False)
    End Sub

    Private Sub DeleteFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteFolderToolStripMenuItem.Click
        ' Routes the menu click to the shared folder/category option handler with option 9.
        doFolderCategoryMenuOption(9)
    End Sub

    Sub doRemoveFromFavoriteFolders(ByVal fpath As String)
        ' Deletes the database row for this path and the current media type, then drops the same
        ' path from the matching in-memory list.
        ExecSQL("DELETE favoritefolders WHERE fullpath = {0} and mtype = {1}", _
                fpath, _
                mediaType)

        Select Case mediaType
            Case EZFPMEDIATYPE.DMT_VIDEO
                If favoriteVideoFolders.Contains(fpath) Then
                    ' The lists are walked from 1 to Count as 1-based collections; the first item
                    ' whose text matches ignoring case is removed, and only when Contains reports
                    ' the path.
                    For i As Integer = 1 To favoriteVideoFolders.Count
                        If favoriteVideoFolders.Item(i).ToString.ToLower.Equals(fpath.ToLower) Then
                            favoriteVideoFolders.Remove(i)
                            Exit For
                        End If
                    Next
                End If

            Case EZFPMEDIATYPE.DMT_PICTURE
                If favoriteImageFolders.Contains(fpath) Then
                    For i As Integer = 1 To favoriteImageFolders.Count
                        If favoriteImageFolders.Item(i).ToString.ToLower.Equals(fpath.ToLower) Then
                            favoriteImageFolders.Remove(i)
                            Exit For
                        End If
                    Next
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Folder and tag-category entry point: picks the clip setting and page display settings by
    ''' webDisplayKey, reads the thumb's pixel size, and upscales its short side to the folder base
    ''' size. It then sets the display box to base size x percentage and leaves the clip and offset
    ''' values to the shared routine.
    ''' </summary>
    Private Sub doCalculateFolderThumbDimensions(ByVal thumb As String, _
                                                  ByVal result As String, _
                                                  ByVal hasDefaultFolderThumb As Boolean, _
                                                  ByRef imgWidth As Integer, ByRef imgHeight As Integer, _
                                                  ByRef bSmallerImg As Boolean, _
                                                  ByRef iWidth As Integer, ByRef iHeight As Integer, _
                                                  ByRef cTop As Integer, ByRef cRight As Integer, _
                                                  ByRef cBottom As Integer, ByRef cLeft As Integer, _
                                                  ByRef cTopSubtract As Integer, ByRef cLeftSubtract As Integer, _
                                                  ByVal webDisplayKey As Integer)
        ' GIFs are detected by extension ignoring case; the shared routine never pixel-clips them
        ' and instead scales them to cover the box.
        Dim isGif As Boolean = LCase(Path.GetExtension(thumb)).Equals(".gif")

        Dim clipThumbnail As Boolean
        Dim ws As webpageDisplaySettings
        Dim isTagImage As Boolean = False

        Select Case webDisplayKey
            Case pageDisplaySettingsKey.image_folders
                clipThumbnail = My.Forms.frmSettings.chkClipFolderThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_folders)

            Case pageDisplaySettingsKey.video_folders
                clipThumbnail = My.Forms.frmSettings.chkClipVideoFolderThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_folders)

            Case pageDisplaySettingsKey.video_tagcategories
                clipThumbnail = My.Forms.frmSettings.chkClipVideoTagCategoryThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_tagcategories)
                ' Tag-category thumbs are read straight from the given path and sized on a 360
                ' scale below, unlike folder thumbs, which come from the thumb cache.
                isTagImage = True

                AppendDebugInfo("clipThumbnail = " & clipThumbnail & vbCrLf)
                AppendDebugInfo("isTagImage = " & isTagImage & vbCrLf)

            Case pageDisplaySettingsKey.image_tagcategories
                clipThumbnail = My.Forms.frmSettings.chkClipImageTagCategoryThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_tagcategories)
                isTagImage = True

        End Select

        ' thumbSize is a percentage turned into a factor, e.g. 150 gives 1.5; zero or negative
        ' becomes 0.1 so the box stays visible, e.g. 180 x 0.1 = 18px.
        Dim tSize As Double = ws.thumbSize / 100
        If tSize <= 0 Then tSize = 0.1

        AppendDebugInfo("tSize = " & tSize & vbCrLf)

        ' With a default folder thumb, thumb is a name relative to result and is joined to it
        ' before its size is read; an empty thumb always gets the 100x100 placeholder.
        If hasDefaultFolderThumb Then
            If thumb = "" Then
                iWidth = 100
                iHeight = 100
            Else
                thumb = result & thumb
                getPictureDimensions(thumb, iWidth, iHeight, Nothing)
            End If
        Else
            If thumb = "" Then
                iWidth = 100
                iHeight = 100
            Else
                If isTagImage Then
                    getPictureDimensions(thumb, iWidth, iHeight, Nothing)
                    If iWidth <= 0 Or iHeight <= 0 Then
                        iWidth = 100
                        iHeight = 100
                    End If

                    AppendDebugInfo("Image dimensions = " & iWidth & " x " & iHeight & vbCrLf)

                    ' The short side is set to 360 and the long side scaled to keep the ratio,
                    ' then both are multiplied by half the factor. E.g. 720x480 at thumbSize 100
                    ' becomes 540x360, then 270x180.
                    If iHeight > iWidth Then
                        iHeight = 360 / iWidth * iHeight
                        iWidth = 360
                    Else
                        iWidth = 360 / iHeight * iWidth
                        iHeight = 360
                    End If

                    iWidth = iWidth * (tSize / 2)
                    iHeight = iHeight * (tSize / 2)

                    AppendDebugInfo("Image scaled dimensions 1 = " & iWidth & " x " & iHeight & vbCrLf)
                Else
                    ' Folder thumbs are first sized from the cached thumb at the folder base size;
                    ' if that yields no size, the file in ezfpImageThumbFolder is read directly.
                    getDimensionsFromThumb(thumb, iWidth, iHeight, ezfpImageFoldersThumbnailSize)
                    If iWidth <= 0 Or iHeight <= 0 Then
                        getPictureDimensions(ezfpImageThumbFolder & thumb, iWidth, iHeight, Nothing)
                    End If
                End If
            End If
        End If
        ' A thumb whose size cannot be read gets the 100x100 placeholder size too.
        If iWidth <= 0 Or iHeight <= 0 Then
            iWidth = 100
            iHeight = 100
        End If

        ' imgWidth/imgHeight carry the image size from here on, while iWidth/iHeight are reused
        ' below as the display box.
        imgWidth = iWidth
        imgHeight = iHeight

        bSmallerImg = False
        ' bSmallerImg is True only when both sides are under the base size, e.g. 120x90 with base
        ' 180.
        If imgWidth < ezfpImageFoldersThumbnailSize And imgHeight < ezfpImageFoldersThumbnailSize Then bSmallerImg = True

        If thumb <> "" Then
            ' The short side is raised to the base size keeping the aspect ratio; e.g. 120x90
            ' becomes 240x180. Larger images are left alone here.
            If imgWidth < imgHeight Then
                If imgWidth < ezfpImageFoldersThumbnailSize Then
                    imgHeight = ezfpImageFoldersThumbnailSize / imgWidth * imgHeight
                    imgWidth = ezfpImageFoldersThumbnailSize
                End If
            Else
                If imgHeight < ezfpImageFoldersThumbnailSize Then
                    imgWidth = ezfpImageFoldersThumbnailSize / imgHeight * imgWidth
                    imgHeight = ezfpImageFoldersThumbnailSize
                End If
            End If
        End If

        ' The display box is square, e.g. 180 x 1.5 = 270 on each side.
        iWidth = ezfpImageFoldersThumbnailSize * tSize
        iHeight = ezfpImageFoldersThumbnailSize * tSize

        AppendDebugInfo("Image scaled dimensions 2 = " & iWidth & " x " & iHeight & vbCrLf)

        Call doCalculateCategoryFolderThumbnailDimensions(clipThumbnail, isGif, bSmallerImg, _
                                                          thumb, tSize, _
                                                          imgWidth, imgHeight, _
                                                          iWidth, iHeight, _
                                                          cTop, cRight, _
                                                          cBottom, cLeft, _
                                                          cTopSubtract, cLeftSubtract)

    End Sub

    ''' <summary>
    ''' Category entry point. It follows the same steps as the folder version but uses the category
    ''' base size, always reads the size from the thumb cache first, and has no tag-image path. An
    ''' unknown or default -1 key falls back to the image category clip setting and, for -1, to the
    ''' image category display settings.
    ''' </summary>
    Private Sub doCalculateCategoryThumbDimensions(ByVal thumb As String, _
                                                 ByRef imgWidth As Integer, ByRef imgHeight As Integer, _
                                                 ByRef bSmallerImg As Boolean, _
                                                 ByRef iWidth As Integer, ByRef iHeight As Integer, _
                                                 ByRef cTop As Integer, ByRef cRight As Integer, _
                                                 ByRef cBottom As Integer, ByRef cLeft As Integer, _
                                                 ByRef cTopSubtract As Integer, ByRef cLeftSubtract As Integer, _
                                                 Optional ByVal webDisplayKey As Integer = -1)

        Dim isGif As Boolean = LCase(Path.GetExtension(thumb)).Equals(".gif")

        Dim clipThumbnail As Boolean
        Dim ws As webpageDisplaySettings

        Select Case webDisplayKey
            Case pageDisplaySettingsKey.image_categories
                clipThumbnail = My.Forms.frmSettings.chkClipCategoryThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_categories)

            Case pageDisplaySettingsKey.video_categories
                clipThumbnail = My.Forms.frmSettings.chkClipVideoCategoryThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_categories)

            Case pageDisplaySettingsKey.image_folders
                clipThumbnail = My.Forms.frmSettings.chkClipFolderThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.image_folders)

            Case pageDisplaySettingsKey.video_folders
                clipThumbnail = My.Forms.frmSettings.chkClipVideoFolderThumbnail.Checked
                ws = doGetWebpageDisplaySettings(pageDisplaySettingsKey.video_folders)

            Case Else
                clipThumbnail = My.Forms.frmSettings.chkClipCategoryThumbnail.Checked
                ws = doGetWebpageDisplaySettings(If(webDisplayKey > -1, webDisplayKey, pageDisplaySettingsKey.image_categories))

        End Select

        Dim tSize As Double = ws.thumbSize / 100
        If tSize <= 0 Then tSize = 0.1

        If thumb = "" Then
            iWidth = 100
            iHeight = 100
        Else
            ' Size lookup falls back from the cached thumb to the file in ezfpImageThumbFolder and
            ' finally to a 100x100 placeholder, so the divisions below never see a zero side.
            getDimensionsFromThumb(thumb, iWidth, iHeight, ezfpImageCategoriesThumbnailSize)
            If iWidth <= 0 Or iHeight <= 0 Then
                getPictureDimensions(ezfpImageThumbFolder & thumb, iWidth, iHeight, Nothing)
            End If
            If iWidth <= 0 Or iHeight <= 0 Then
                iWidth = 100
                iHeight = 100
            End If
        End If

        imgWidth = iWidth
        imgHeight = iHeight

        bSmallerImg = False
        If imgWidth < ezfpImageCategoriesThumbnailSize And imgHeight < ezfpImageCategoriesThumbnailSize Then bSmallerImg = True

        ' Same short-side upscale as the folder version, against the category base size.
        If thumb <> "" Then
            If imgWidth < imgHeight Then
                If imgWidth < ezfpImageCategoriesThumbnailSize Then
                    imgHeight = ezfpImageCategoriesThumbnailSize / imgWidth * imgHeight
                    imgWidth = ezfpImageCategoriesThumbnailSize
                End If
            Else
                If imgHeight < ezfpImageCategoriesThumbnailSize Then
                    imgWidth = ezfpImageCategoriesThumbnailSize / imgHeight * imgWidth
                    imgHeight = ezfpImageCategoriesThumbnailSize
                End If
            End If
        End If

        iWidth = ezfpImageCategoriesThumbnailSize * tSize
        iHeight = ezfpImageCategoriesThumbnailSize * tSize

        doCalculateCategoryFolderThumbnailDimensions(clipThumbnail, isGif, bSmallerImg, _
                                                     thumb, tSize, _
                                                     imgWidth, imgHeight, _
                                                     iWidth, iHeight, _
                                                     cTop, cRight, _
                                                     cBottom, cLeft, _
                                                     cTopSubtract, cLeftSubtract)
    End Sub

    ''' <summary>
    ''' Turns image size and box size into the final display size and clip values. Clipping crops an
    ''' oversized image to the box; GIFs with clipping enabled are scaled to cover the box and
    ''' cropped. Anything else is scaled to fit inside the box and centred with negative offsets.
    ''' All arguments are ByRef, so the caller's variables receive every result.
    ''' </summary>
    Private Sub doCalculateCategoryFolderThumbnailDimensions(ByRef clipThumbnail As Boolean, _
                                                             ByRef isGif As Boolean, _
                                                             ByRef bSmallerImg As Boolean, _
                                                             ByRef thumb As String, _
                                                             ByRef tSize As Double, _
                                                             ByRef imgWidth As Integer, ByRef imgHeight As Integer, _
                                                             ByRef iWidth As Integer, ByRef iHeight As Integer, _
                                                             ByRef cTop As Integer, ByRef cRight As Integer, _
                                                             ByRef cBottom As Integer, ByRef cLeft As Integer, _
                                                             ByRef cTopSubtract As Integer, ByRef cLeftSubtract As Integer)


        If clipThumbnail And Not isGif Then
            ' Thumbs whose name contains "_ezhq_" are scaled by half the factor, others by the
            ' full factor; e.g. 240x180 at factor 1 stays 240x180, or 120x90 with _ezhq_.
            If thumb.Contains("_ezhq_") Then
                imgWidth = imgWidth * (tSize / 2)
                imgHeight = imgHeight * (tSize / 2)
            Else
                imgWidth = imgWidth * tSize
                imgHeight = imgHeight * tSize
            End If

            ' An image that already matches the box exactly keeps the full box as its clip, with
            ' no offsets.
            If imgHeight = iHeight And imgWidth = iWidth Then
                'No need to clip
                cTop = 0
                cRight = iWidth
                cBottom = iHeight
                cLeft = 0
                cTopSubtract = 0
                cLeftSubtract = 0
            ElseIf imgHeight > iHeight Then
                bSmallerImg = True
                If bSmallerImg Then
                    cTop = ((imgHeight - iHeight) / 2) / 2
                    cRight = iWidth
                    cBottom = imgHeight - cTop + 1
                    cLeft = 0
                    cTopSubtract = cTop
                    cLeftSubtract = 0
                Else
                    cTop = 0
                    cRight = iWidth
                    cBottom = iHeight + cTop
                    cLeft = 0
                    cTopSubtract = cTop
                    cLeftSubtract = 0
                End If
            Else
                ' Otherwise the width overflow is split evenly. E.g. 240x180 in a 180 box gives
                ' cLeft = 30 and cRight = 240-30+1 = 211, with the image shifted left by 30.
                cTop = 0
                cLeft = (imgWidth - iWidth) / 2
                cRight = imgWidth - cLeft + 1
                cBottom = iHeight
                cTopSubtract = 0
                cLeftSubtract = (imgWidth - iWidth) / 2
            End If

        ElseIf thumb.Length = 0 Then
            ' Without a thumb (the 100x100 placeholder case) the clip is the whole box and nothing
            ' is offset.
            cTop = 0
            cRight = iWidth
            cBottom = iHeight
            cLeft = 0
            cTopSubtract = 0
            cLeftSubtract = 0
        Else
            Dim scaleRatio As Double

            ' GIF with clipping: the shorter side is matched to the box so the image covers it.
            ' E.g. 300x200 in a 180 box scales by 0.9 to 270x180, then the width overflow is
            ' cropped as above (cLeft 45).
            If isGif And clipThumbnail Then
                If imgHeight < imgWidth Then
                    scaleRatio = iHeight / imgHeight
                    imgHeight = iHeight
                    imgWidth = imgWidth * scaleRatio
                Else
                    scaleRatio = iWidth / imgWidth
                    imgWidth = iWidth
                    imgHeight = imgHeight * scaleRatio
                End If

                If imgHeight > iHeight Then
                    bSmallerImg = True
                    If bSmallerImg Then
                        cTop = ((imgHeight - iHeight) / 2) / 2
                        cRight = iWidth
                        cBottom = imgHeight - cTop + 1
                        cLeft = 0
                        cTopSubtract = cTop
                        cLeftSubtract = 0
                    Else
                        cTop = 0
                        cRight = iWidth
                        cBottom = iHeight + cTop
                        cLeft = 0
                        cTopSubtract = cTop
                        cLeftSubtract = 0
                    End If
                Else
                    cTop = 0
                    cLeft = (imgWidth - iWidth) / 2
                    cRight = imgWidth - cLeft + 1
                    cBottom = iHeight
                    cTopSubtract = 0
                    cLeftSubtract = (imgWidth - iWidth) / 2
                End If
            Else
                ' No clipping: the longer side is matched to the box so the whole image fits. E.g.
                ' 180x240 in a 180 box scales by 0.75 to 135x180.
                If imgWidth < imgHeight Then
                    scaleRatio = iHeight / imgHeight
                    imgHeight = iHeight
                    imgWidth = imgWidth * scaleRatio

                    AppendDebugInfo("Ratio = " & scaleRatio & vbCrLf)
                    AppendDebugInfo("Image scaled dimensions 3 = " & imgWidth & " x " & imgHeight & vbCrLf)

                Else
                    scaleRatio = iWidth / imgWidth
                    imgWidth = iWidth
                    imgHeight = imgHeight * scaleRatio
                End If

                cTop = 0
                cRight = iWidth
                cBottom = iHeight
                cLeft = 0
                ' Offsets are negative half-gaps that centre the fitted image; for 135 wide in
                ' 180, cLeftSubtract = -(45/2) = -22.5, stored as -22 after Integer rounding.
                cTopSubtract = ((iHeight - imgHeight) / 2) * -1
                cLeftSubtract = ((iWidth - imgWidth) / 2) * -1
            End If
        End If

    End Sub

#End Region

#Region "MultithreadingPageResize"

    ''' <summary>
    ''' Regenerates the visible page after a layout change. Video clips or a playlist only refresh
    ''' that display; video page 3 goes to the tag page; other video pages are rebuilt with "FORCE";
    ''' pictures are rebuilt from page 1.
    ''' </summary>
    Private Sub doRebuildPageLayout()
        Select Case mediaType
            Case EZFPMEDIATYPE.DMT_VIDEO
                If bShowingVideoClips Or bShowingPlaylist Then
                    updateBookmarkPlaylistDisplay()
                    Exit Sub
                End If

                If iVideoPage = 3 Then
                    doNavigateVideoTagPage(-1, 1, False, 0)
                Else
                    doRaiseGenerateVideoPageEvent("ALL", 1, "", True, False, "FORCE", 0, False)
                End If

            Case EZFPMEDIATYPE.DMT_PICTURE
                rebuildPicturePage(1, True)

        End Select
    End Sub

#End Region

#Region "ContextMenu OnClick Events"

    ''' <summary>
    ''' The sender is late-bound, and its menu text is the chosen thumbs-per-page value, which is
    ''' stored before the page is rebuilt so the new layout uses it.
    ''' </summary>
    Private Sub WebDisplayISOThumbsPerPageMenuItemColumn_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        doSetWebDisplayISOSelectedThumbsPerPage(sender.text, True)

        doRebuildPageLayout()
    End Sub

    Private Sub WebDisplayLayoutMenuItemColumn_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pattern for the column count: store the clicked menu text, then rebuild.
        doSetWebDisplayLayoutSelectedColumn(sender.text, True)

        doRebuildPageLayout()
    End Sub

    Private Sub WebDisplayLayoutMenuItemRow_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pattern for the row count.
        doSetWebDisplayLayoutSelectedRow(sender.text, True)

        doRebuildPageLayout()
    End Sub

#End Region


End Class
