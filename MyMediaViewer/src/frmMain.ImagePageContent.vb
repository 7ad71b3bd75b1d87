' Builds the HTML for one page of the image thumbnail grid and queues the background work that
' page needs, and forwards video hover-preview requests to a background generator. Each record in
' the page's slice of tblPictures gets its metadata resolved. A missing file is extracted from the
' archive or given placeholder dimensions, and unknown dimensions are filled in and written back
' to the grid and database. A thumbnail job is queued when no thumbnail file exists, and the
' markup is then appended. g_imageDisplayObject.mPosition is the shared cursor, and after the call
' it points one past the last record visited.
Imports System.Globalization
Imports System.IO
Imports System.Net

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Appends one cell per record to vPageHTML without clearing it, so the caller owns the builder
    ''' and its surrounding table or container markup. When genthumbsonly is True, only the
    ''' dimension repair and thumbnail queuing run: no HTML is appended and totalpicsloaded is not
    ''' incremented. isBackgroundProcess is passed to archive extraction and marks images that have
    ''' no thumbnail with the ezfpbgimg class.
    ''' </summary>
    Sub doGenerateImagePageContent(ByRef vPageHTML As Text.StringBuilder, page As Integer, isBackgroundProcess As Boolean, Optional genthumbsonly As Boolean = False)
        Dim fullpath As String
        Dim filesize As Long
        Dim category As String
        Dim rating As String
        Dim filedate As String
        Dim pwidth As Integer
        Dim pheight As Integer
        Dim filetype As String
        Dim thumbname As String = ""
        Dim thbreak As Integer
        Dim scalingRatio As Double
        Dim uniqueid As String
        Dim thumbFileExists As Boolean
        Dim filename As String
        Dim aniGifFilePath As String
        Dim isPictureSelected As Boolean = False

        ' The setting is split on commas with no trimming, and the detail rows further down match
        ' these entries exactly, so "Filename, Title" would hide the Title row because of the
        ' leading space.
        Dim a_infoFields As String() = Split(getConfigValueByParam("imagedetailfields"), ",")
        ' The first record of the page is (page - 1) * thperpage. For example, page 3 with 20 per
        ' page starts at index 40, and page 1 starts at 0.
        g_imageDisplayObject.mPosition = (page - 1) * g_imageDisplayObject.thperpage 'update file position start for this page (0 - based)
        For thbreak = 1 To g_imageDisplayObject.thperpage
            ' Stops early on a short last page. With 45 records, page 3 at 20 per page renders
            ' only indexes 40 through 44.
            If g_imageDisplayObject.mPosition > tblPictures.Count - 1 Then Exit For
            fullpath = tblPictures(g_imageDisplayObject.mPosition).fullpath
            filename = tblPictures(g_imageDisplayObject.mPosition).filename
            uniqueid = tblPictures(g_imageDisplayObject.mPosition).ID
            ' Overwritten on every pass, so once the loop ends this holds the ID of the last
            ' record visited on the page.
            g_imageDisplayObject.lastPageID = uniqueid
            thumbFileExists = False
            g_VisibleMediaItems.addMediaItem(1, 0, uniqueid, fullpath & filename)
            isPictureSelected = False
            If getSelectedImages_ContainsID(uniqueid) Then
                isPictureSelected = True
            End If

            filesize = tblPictures(g_imageDisplayObject.mPosition).filesize
            ' Prefers the cached category lookup by category ID and falls back to the category
            ' text stored on the record when the ID is not in the cache.
            If gEZFP_MediaFolderCache.g_imageCategoryLookup.ContainsKey(tblPictures(g_imageDisplayObject.mPosition).categoryid) Then
                category = gEZFP_MediaFolderCache.g_imageCategoryLookup(tblPictures(g_imageDisplayObject.mPosition).categoryid).category
            Else
                category = tblPictures(g_imageDisplayObject.mPosition).category
            End If
            ' A null rating becomes "0", which the rating stars further down receive as their
            ' rating value.
            rating = CStr(If(isNull(tblPictures(g_imageDisplayObject.mPosition).rating), 0, tblPictures(g_imageDisplayObject.mPosition).rating))

            'picture dimensions can change from lower resolution jpeg to high resolution jpeg. This should be reflected here
            pwidth = If(isNull(tblPictures(g_imageDisplayObject.mPosition).width), 0, tblPictures(g_imageDisplayObject.mPosition).width)
            ' Null dimensions become 0, which sends the record through the dimension lookup below.
            pheight = If(isNull(tblPictures(g_imageDisplayObject.mPosition).height), 0, tblPictures(g_imageDisplayObject.mPosition).height)
            'get image date from database
            filedate = If(IsNothing(tblPictures(g_imageDisplayObject.mPosition).filedate), Now.ToString, tblPictures(g_imageDisplayObject.mPosition).filedate.ToString)

            'check if picture is in the archive
            If Not File.Exists(fullpath & filename) Then
                ' Archive setting 1 never extracts. It assigns the fixed placeholder size 141 x 96
                ' so the record passes the dimension check and later shows the no-image graphic.
                Select Case g_ImageArchiveTools.ImageArchiveSetting
                    Case 1
                        'if thumbnailonly is used to display on the page then we can let the placeholder thumbnail image handle the missing image
                        pwidth = 141
                        pheight = 96
                    Case Else
                        ' The two flags passed to extraction depend on whether exactly one image
                        ' is in EZFPCurrentMediaInfo_Images. With one image, the first flag is
                        ' True and the caller's isBackgroundProcess is passed through. Otherwise
                        ' the first flag is False and the second is True.
                        g_ImageArchiveTools.extractImageFileFromArchive(fullpath & filename, If(EZFPCurrentMediaInfo_Images.Count = 1, True, False), If(EZFPCurrentMediaInfo_Images.Count = 1, isBackgroundProcess, True)) 'extract/decompress picture file from archive if it doesn't exist
                        ' If extraction did not produce the file, the placeholder size is assigned
                        ' here too, so the record is rendered instead of skipped.
                        If Not File.Exists(fullpath & filename) Then
                            'assign the missing image issue picture its size so the server moves thru this and generates the placeholder thumbnail image
                            pwidth = 141
                            pheight = 96
                        End If
                End Select
            End If

            'don't even attempt a thumbnail if picture dimensions aren't valid
            If pwidth <= 0 Or pheight <= 0 Then
                ' pictureDimensionsCompleted holds "WxH" strings keyed by the full path. For
                ' example, "1920X1080" splits into 1920 and 1080. A malformed entry is ignored and
                ' leaves the zero values for the next step.
                If pictureDimensionsCompleted.Contains(fullpath & filename) Then
                    Try
                        pwidth = Split(pictureDimensionsCompleted.Item(fullpath & filename), "X")(0)
                        pheight = Split(pictureDimensionsCompleted.Item(fullpath & filename), "X")(1)
                    Catch ex As Exception
                    End Try
                End If
                If pwidth <= 0 Or pheight <= 0 Then
                    ' Reads the dimensions from the image file itself when the cache gave nothing
                    ' usable.
                    getPictureDimensions(fullpath & filename, pwidth, pheight, Nothing)
                    If Not pictureDimensionsCompleted.Contains(fullpath & filename) Then
                        Try
                            ' Collection.Add takes the item first and the key second, so the path
                            ' is the key. Adding a key that already exists throws, and that
                            ' exception is swallowed.
                            pictureDimensionsCompleted.Add(pwidth & "X" & pheight, fullpath & filename)
                        Catch exd As Exception
                        End Try
                    End If
                End If
                ' Runs when either dimension is positive. It pushes the new size into the picture
                ' grid and persists it to the pictures table so later page builds read it from the
                ' record.
                If pwidth > 0 Or pheight > 0 Then
                    picturegrid_doUpdateData(uniqueid, "dimensions", pwidth & "x" & pheight, True)
                    ExecSQL("UPDATE pictures SET width = {0}, height = {1} where fullpath = {2} and filename = {3}", {pwidth, pheight, fullpath, filename})
                End If
            End If

            ' Records still without a positive width and height are skipped entirely. This also
            ' guarantees that the scaling divisions below never divide by zero.
            If (pwidth <= 0 Or pheight <= 0) Then GoTo skipPhoto
            ' A missing file at this point carries placeholder dimensions. It is treated as having
            ' a thumbnail so that no thumbnail job is queued for a file that cannot be read.
            If Not File.Exists(fullpath & filename) Then
                thumbFileExists = True
            Else ' check if there is an existing thumbnail
                thumbname = getImageThumbnailByID(uniqueid)
                validateImageThumbFilenameLength(thumbname)
                ' Dir$ returns an empty string when the thumbnail file is absent from the
                ' thumbnail folder.
                If Dir$(ezfpImageThumbFolder & thumbname, vbNormal) = "" Then
                    thumbFileExists = False
                Else
                    thumbFileExists = True
                End If
            End If
            If Not thumbFileExists = True Then
                ' Describes a thumbnail job for the worker. It carries the source path, the target
                ' thumbnail path, the known dimensions and the grid position, and sets updateDB so
                ' the worker records the result.
                Dim wP As New pictureThumbnailWork
                wP.fileName = fullpath & filename
                wP.filesize = filesize
                wP.newfileName = ezfpImageThumbFolder & thumbname
                wP.origthumbname = ezfpImageThumbFolder & thumbname
                wP.percentResize = 0
                wP.updateDB = True
                wP.pwidth = pwidth
                wP.pheight = pheight
                wP.imgID = uniqueid
                wP.done = False
                wP.tSize = 1
                wP.mpos = g_imageDisplayObject.mPosition
                ' Within this loop thbreak never exceeds thperpage, so this evaluates to True on
                ' every pass.
                wP.updatepage = IIf(thbreak > g_imageDisplayObject.thperpage, False, True)

                ' Command 1 hands the job to the thumbnail worker along with the record's grid
                ' position.
                doThumbnailWorkerCommand(1, False, Nothing, wP.mpos, wP)
            End If
            ' Any literal "%20" in the thumbnail name is stored as "%2520", which is the same text
            ' with its percent sign percent-encoded.
            thumbname = Replace(thumbname, "%20", "%2520")

            If genthumbsonly = False Then
                ' Stores the thumbnail path on the record, where the lightbox and other handlers
                ' can read it.
                tblPictures(g_imageDisplayObject.mPosition).thumbname = ezfpImageThumbFolder & thumbname
                g_imageDisplayObject.totalpicsloaded += 1
                Dim downloadableURI As String = ""
                Dim thumbURI As String = ""
                Dim imageIsLazyLoaded As Boolean = True
                Dim isvalidanimatedgif As Boolean = False
                If Not File.Exists(fullpath & filename) Then
                    ' A file that is still missing shows the no-image graphic as a plain, non-lazy
                    ' image, and the download link points at the same graphic.
                    thumbURI = "../graphics/noimage.jpg"
                    downloadableURI = thumbURI 'don't let them download our no image graphic file
                    filetype = "jpg"
                    imageIsLazyLoaded = False
                Else
                    downloadableURI = ezfpImageThumbURIFolder & Uri.EscapeDataString(thumbname)
                    ' Until the thumbnail worker has produced the file, the image points at the
                    ' spacer graphic.
                    thumbURI = IIf(thumbFileExists, downloadableURI, EZFP_THUMBNAIL_SPACER)
                    'now check if the thumbURI is an animated gif (use original fullpath and filename)
                    If Path.GetExtension(tblPictures(g_imageDisplayObject.mPosition).filename).ToLower(CultureInfo.InvariantCulture) = ".gif" And animateInlineGifs = True Then
                        thumbURI = tblPictures(g_imageDisplayObject.mPosition).fullpath & tblPictures(g_imageDisplayObject.mPosition).filename
                        downloadableURI = thumbURI
                        tblPictures(g_imageDisplayObject.mPosition).thumbname = thumbURI 'update existing image object to reflect new image thumbnail, so when sending to colorbox we have the new thumb file name and not the original large image
                    End If
                    ' The extension with its dot removed, so "photo.jpeg" yields "jpeg". It feeds
                    ' the Type detail row.
                    filetype = Path.GetExtension(fullpath & filename)
                    filetype = filetype.Replace(".", "")
                End If

                If g_UseImageISOLayout = True Then
                    ' The ISO layout emits a div per item, and the CSS classes carry the selection
                    ' highlight and the border style for the current view.
                    vPageHTML.Append("<div style='margin-top:5px;' class='item ezfp-hover-image-container mediaitem" & IIf(isPictureSelected, " mediaitemhighlight", "") & " ezfp-iso-detail m" & uniqueid & IIf(imagePageView = 1, " imageadvborderoff", " imageadvborderon") & "' id='" & uniqueid & "_td' ")
                Else
                    ' The table layout emits a cell whose width is an integer share of the
                    ' columns. For example, 4 columns give 25% and 6 columns give CInt(16.67) =
                    ' 17%.
                    vPageHTML.Append("<td id='" & uniqueid & "_td' width='" & CInt(100 / g_imageDisplayObject.tCol) & "%' valign='top' class='item ezfp-hover-image-container m" & uniqueid & " " & IIf(imagePageView = 1, "imageadvborderoff", "hvitem imageadvborderon mediaitem " & IIf(isPictureSelected, " mediaitemhighlight", "") & "") & "' style='padding:5px;' ") 'open table cell element
                End If

                vPageHTML.Append(" data-id='" & uniqueid & "' ")
                vPageHTML.Append(" data-position='" & g_imageDisplayObject.mPosition & "' ")
                ' The animated-GIF flag is only tested when inline animation is off and GIF
                ' animations are not disabled. Then data-g='1' marks a GIF that really animates,
                ' and the play icon is added below.
                If LCase(Path.GetExtension(tblPictures(g_imageDisplayObject.mPosition).filename)) = ".gif" And animateInlineGifs = False And g_imageDisplayObject.chkNoGifAnimations = False Then
                    aniGifFilePath = tblPictures(g_imageDisplayObject.mPosition).fullpath & tblPictures(g_imageDisplayObject.mPosition).filename
                    If isImageAnimatedGif(aniGifFilePath) Then
                        vPageHTML.Append(" data-g='1' ")
                        isvalidanimatedgif = True
                    Else
                        vPageHTML.Append(" data-g='0' ")
                        isvalidanimatedgif = False
                    End If
                Else
                    vPageHTML.Append(" data-g='0' ")
                    isvalidanimatedgif = False
                End If

                If g_UseImageISOLayout = True Then
                    vPageHTML.Append(">")
                Else
                    vPageHTML.Append(">")
                    vPageHTML.Append("<center>") 'add center (when column numbers are adjusted, want to keep everything consistently centered
                End If

                ' The test is true when pwidth > pheight. A landscape image is normally scaled by
                ' its width so its longer side fits. The ISO layout or forced dimensions scale by
                ' height instead, giving a uniform height. For example, with size 200 an 800x400
                ' image gets 0.25 (200x100) by width and 0.5 (400x200) by height.
                If (ezfpImagesThumbnailSize / pwidth) < (ezfpImagesThumbnailSize / pheight) Then
                    If g_UseImageISOLayout = True Or g_imageDisplayObject.chkForcePicDimensions = True Then
                        scalingRatio = (ezfpImagesThumbnailSize / pheight)
                    Else
                        scalingRatio = (ezfpImagesThumbnailSize / pwidth)
                    End If
                Else
                    ' Portrait and square images are always scaled by height.
                    scalingRatio = (ezfpImagesThumbnailSize / pheight)
                End If
                vPageHTML.Append("<div class='ezfpimagediv' id='" & uniqueid & "_picdiv' data-id='" & uniqueid & "'>")

                ' In duplicate-finding mode the selection checkbox is replaced by a "Keep this
                ' image" checkbox.
                If bFindImgDuplicates = True Then
                    vPageHTML.Append("<span class='hh1 ezfp-dupe-chk'>")
                    vPageHTML.Append("<img id='" & uniqueid & "_dupechk' class='cimg ezfp-dupecheck' title='Keep this image and delete its duplicates' src='../graphics/ezfp_checkbox_off.png'> ")
                    vPageHTML.Append("Keep this image")
                    vPageHTML.Append("</span>")
                Else
                    vPageHTML.Append(addSelectionCheckbox("ezfp-selection-option-i", "toggle selection"))
                End If

                ' The displayed size is the scaled size times tSize. For example, 800x400 at ratio
                ' 0.25 and tSize 1.5 gives 300x150.
                Dim picwidth = CInt(CDbl(scalingRatio) * pwidth * g_imageDisplayObject.tSize)
                Dim picheight = CInt(CDbl(scalingRatio) * pheight * g_imageDisplayObject.tSize)
                vPageHTML.Append("<span class='ezfp-media-img-container' id='ezfp-container-" & uniqueid & "'>")

                If isvalidanimatedgif = True Then
                    vPageHTML.Append("<div class='ezfp-ani-icon'><span class='glyphicon glyphicon-play'></span></div>")
                End If

                ' Lazy images get ezfp-lazy. During a background build, images that do not yet
                ' have a thumbnail are also tagged ezfpbgimg.
                vPageHTML.Append("<IMG class='ezfp-thumbview-image " & If(imageIsLazyLoaded = True, "ezfp-lazy ", "") & If(isBackgroundProcess And Not thumbFileExists, "ezfpbgimg ", "") & "ezfpimg ezfp-hover-image m" & uniqueid & IIf(imagePageView = 1, "", " mediaitem" & IIf(isPictureSelected, " mediaitemhighlight", "") & "") & "' style='border:none !important;' id='" & uniqueid & "'")
                vPageHTML.Append(" data-id='" & uniqueid & "' ")
                vPageHTML.Append(" data-position='" & g_imageDisplayObject.mPosition & "' ")
                ' data-thumbnail tells the page whether a thumbnail file existed when the markup
                ' was built.
                If thumbFileExists Then
                    vPageHTML.Append(" data-thumbnail='1' ")
                Else
                    vPageHTML.Append(" data-thumbnail='0' ")
                End If

                ' A lazily loaded image starts with the spacer graphic as its src. Only the
                ' non-lazy no-image case puts thumbURI directly into src.
                vPageHTML.Append("width=""" & picwidth & """ height=""" & picheight & """ src=""" & If(imageIsLazyLoaded = True, EZFP_THUMBNAIL_SPACER, thumbURI) & """>")

                'add image info/options overlay
                vPageHTML.Append("<div class='ezfp-centerme ezfp-img-centerdiv' id='i" & uniqueid & "_img_overlay'></div>")

                vPageHTML.Append("<div class='ezfp-btband' id='" & uniqueid & "_div_band' style='height:40px;'>")
                ' The shown name keeps or drops the extension depending on
                ' chkAlwaysShowMediaExtension, and it is HTML-encoded.
                vPageHTML.Append("<div class='ezfp-image-name " & uniqueid & "_advpicturename'>" & WebUtility.HtmlEncode(If(g_imageDisplayObject.chkAlwaysShowMediaExtension = True, Path.GetFileName(filename), Path.GetFileNameWithoutExtension(filename))) & "</div>")

                'open image options tags
                vPageHTML.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='" & uniqueid & "_info'>")
                ' The details icon is hidden when imagePageView is 2.
                vPageHTML.Append("<span id='" & uniqueid & "_details' style='" & If(imagePageView = 2, "display:none;", "display:inline-block;") & "' class='glyphicons glyphicons-show-thumbnails-with-lines cimg ezfp-idetails ezfp-options-icon-r'></span>")
                vPageHTML.Append("<span title='show image info, add tags' class='glyphicons glyphicons-info-sign cimg ezfp-iinfo ezfp-options-icon-r'></span>")

                ' The lightbox link opens the original file, except that a .webp file opens its
                ' generated thumbnail instead. The URL is HTML-encoded for the attribute.
                vPageHTML.Append("<a title=""" & WebUtility.HtmlEncode(filename) & """ id=""" & uniqueid & "_cbx"" class=""colorboxgroup cimg"" href=""" & WebUtility.HtmlEncode(If(Path.GetExtension(fullpath & filename).ToLower.Equals(".webp"), ezfpImageThumbURIFolder & Uri.EscapeDataString(thumbname), fullpath & filename)) & """ data-position=""" & g_imageDisplayObject.mPosition & """>")
                vPageHTML.Append("<span id='" & uniqueid & "_view' title='lightbox view' style='color:#ffffff;' class='glyphicons glyphicons-more-items flip cimg ezfp-options-icon-r'></span>")
                vPageHTML.Append("</a>")
                vPageHTML.Append("</span>")
                'close image options tags
                vPageHTML.Append("<span id='" & uniqueid & "_view2' class='ezfp-image-dimensions'>" & pwidth & " x " & pheight & "</span>")
                vPageHTML.Append("</div>")
                vPageHTML.Append(addHoverOverlay("", False, ""))
                vPageHTML.Append("</span>") 'close ezfp-media-img-container
                vPageHTML.Append("</div>") 'close ezfpimagediv (thumbnails)

                ' The detail block is hidden when imagePageView is 1 and shown inline otherwise.
                vPageHTML.Append("<span id='" & uniqueid & "_adview2' class='mediaitemtext m" & uniqueid & If(isPictureSelected, " mediaitemtexthighlight", "") & If(imagePageView = 1, " elemdisplaynone", " elemdisplayinline") & "'>")
                'advancedPageView
                Dim advInfoMinWidth As Integer = g_imageDisplayObject.advinfowidth
                ' The detail panel is at least advinfowidth wide and widens to the displayed
                ' picture width when that is larger.
                If CInt(CDbl(scalingRatio) * pwidth * g_imageDisplayObject.tSize) > advInfoMinWidth Then
                    advInfoMinWidth = CInt(CDbl(scalingRatio) * pwidth * g_imageDisplayObject.tSize)
                End If
                vPageHTML.Append("<div class='ezfpadvancedinfo ezfp-dtl1' style='width:" & advInfoMinWidth & "px;'>") 'filename, title for extended info
                'make image name clickable
                vPageHTML.Append("<div title=""" & WebUtility.HtmlEncode(fullpath & filename) & """ style='width:" & advInfoMinWidth & "px;' class='ezfpimagename " & uniqueid & "_advpicturename ezfp-dtl2 ezfp-editable' ")
                vPageHTML.Append("id=""" & uniqueid & "_imgn"" data-position=""" & g_imageDisplayObject.mPosition & """ data-id=""" & uniqueid & """ data-type=""0"" ")
                vPageHTML.Append(">" & WebUtility.HtmlEncode(If(g_imageDisplayObject.chkAlwaysShowMediaExtension = True, filename, Path.GetFileNameWithoutExtension(filename))) & "</div>")

                'open media detail table
                vPageHTML.Append("<table class='tbmedia-details'>")
                ' Each detail row is always emitted and only its display style follows the
                ' configured field list, so a row can be toggled on the page without rebuilding
                ' it. The value column is CInt(CInt(width * tSize) * 0.7). For example, width 250
                ' with tSize 1 gives 175px.
                vPageHTML.Append("<tr class='ezfp-dfilename' style='display:" & If(a_infoFields.Contains("Filename"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Filename" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='eznowraphidden' title=""" & WebUtility.HtmlEncode(filename) & """ id='ezfp_" & uniqueid & "_filename' style='width:" & CInt(CInt(advInfoMinWidth * g_imageDisplayObject.tSize) * 0.7) & "px;'>" & WebUtility.HtmlEncode(filename) & "</div></td></tr>")
                vPageHTML.Append("<tr class='ezfp-dtitle' style='display:" & If(a_infoFields.Contains("Title"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Title" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><div class='eznowraphidden' id='ezfp_" & uniqueid & "_title' style='width:" & CInt(CInt(advInfoMinWidth * g_imageDisplayObject.tSize) * 0.7) & "px;'>&nbsp;</div></td></tr>")
                vPageHTML.Append("<tr class='ezfp-dpath' style='display:" & If(a_infoFields.Contains("Path"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Path" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span title=""show images in: " & WebUtility.HtmlEncode(fullpath) & """ class='mediaitemtextlink m" & uniqueid & If(isPictureSelected, " mediaitemtexthighlight", "") & " mediaitemlayout ezfpipath' style='width:" & CInt(CInt(advInfoMinWidth * g_imageDisplayObject.tSize) * 0.7) & "px;'>" & WebUtility.HtmlEncode(fullpath) & "</span></td></tr>")
                ' Unlike the rows above, the category width is not multiplied by tSize.
                vPageHTML.Append("<tr class='ezfp-dcategory' style='display:" & If(a_infoFields.Contains("Category"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Category" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span title=""show category: " & WebUtility.HtmlEncode(category) & """ class='mediaitemtextlink m" & uniqueid & If(isPictureSelected, " mediaitemtexthighlight", "") & " mediaitemlayout ezfpicategory' style='width:" & CInt((advInfoMinWidth * 0.7)) & "px;'>" & WebUtility.HtmlEncode(category) & "</span></td></tr>")
                ' filedate was produced by ToString, so CDate parses it back in the same culture
                ' before it is shortened to a date.
                vPageHTML.Append("<tr class='ezfp-ddate' style='display:" & If(a_infoFields.Contains("Date"), "table-row", "none") & ";'><td class='ezfp-mdl'  width='30%'>Date" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'><span class='" & uniqueid & "_advdate'>" & CDate(filedate).ToShortDateString & "</span></td></tr>")
                vPageHTML.Append("<tr class='ezfp-dfilesize' style='display:" & If(a_infoFields.Contains("Filesize"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Filesize" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & convertNumbertoData(filesize) & "</td></tr>")
                vPageHTML.Append("<tr class='ezfp-dtype' style='display:" & If(a_infoFields.Contains("Type"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Type" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & WebUtility.HtmlEncode(filetype) & "</td></tr>")
                vPageHTML.Append("<tr class='ezfp-ddimensions' style='display:" & If(a_infoFields.Contains("Dimensions"), "table-row", "none") & ";'><td class='ezfp-mdl' width='30%'>Dimensions" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>" & pwidth & "w x " & pheight & "h</td></tr>")
                vPageHTML.Append("<tr class='ezfp-drating' style='display:" & If(a_infoFields.Contains("Rating"), "table-row", "none") & ";'><td  class='ezfp-mdl' width='30%'>Rating" & EZFP_SEP & "</td><td class='ezfp-md' width='70%'>")
                ' Emits five star spans numbered 1 to 5. getRatingClass receives each star's
                ' number and the record's rating to pick the star's class.
                For r = 1 To 5
                    vPageHTML.Append("<span class='cimg ezfpirating " & getRatingClass(r, rating) & "' id='p" & uniqueid & "_img" & r & "' data-id='" & uniqueid & "' data-x='" & r & "'></span>")
                Next

                vPageHTML.Append("</td></tr>")
                vPageHTML.Append("<tr class='ezfp-dtags' style='display:" & If(a_infoFields.Contains("Tags"), "table-row", "none") & ";'><td class='ezfp-mdl' valign='top' width='30%'>Tags" & EZFP_SEP)
                vPageHTML.Append(doCreateAddTag("", "add tag"))
                vPageHTML.Append(doCreateEditTagsViaInfo("", "", "edit tags"))
                vPageHTML.Append("</td><td style='vertical-align:top;'>")

                ' The tags container is emitted empty.
                vPageHTML.Append("<div class='advanced_tags scrolltheme ezfp-tag-details' id='" & uniqueid & "_tags'>")


                vPageHTML.Append("</div>")
                vPageHTML.Append("</td></tr>")
                vPageHTML.Append("</table>")

                vPageHTML.Append("</div>") 'end advanced info div
                vPageHTML.Append("</span>") 'end main photo text block

                If g_UseImageISOLayout = True Then
                    vPageHTML.Append("</div>")
                Else
                    vPageHTML.Append("</center></td>") 'end table cell element
                    ' In the table layout a row closes after every tCol cells. After the fourth
                    ' full row, at tCol * 4 items, a "middle" bookmark for the page is added. For
                    ' example, 5 columns place it after the 20th item.
                    If thbreak Mod g_imageDisplayObject.tCol = 0 Then
                        vPageHTML.Append("</tr><tr>")
                        If thbreak = (g_imageDisplayObject.tCol * 4) Then
                            'add a middle bookmark on the page for the auto scroller to focus on when it scrolls the grid to find this current record
                            vPageHTML.Append("<span id='middle" & page & "'></span>")
                        End If
                    End If
                End If
            End If
' Skipped records land here too, so the cursor always advances past every record visited.
skipPhoto:
            g_imageDisplayObject.mPosition += 1
            ' Stops at the end of the table even when the page is not full.
            If g_imageDisplayObject.mPosition >= tblPictures.Count Then
                Exit For
            End If
        Next thbreak
    End Sub

    ''' <summary>
    ''' Adds the video to the preview collection. Background generation is started whenever the
    ''' preview dictionary holds any entries.
    ''' </summary>
    Private Sub doAddVideoPreviewObject(id As Integer, duration As Integer, videoname As String, videowidth As Integer, videoheight As Integer)
        doAddVideoToPreviewThumbnailCollection(id, duration, videoname, videowidth, videoheight)
        If g_videoThumbPreviewDict.Count > 0 Then
            doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        End If
    End Sub

    ''' <summary>
    ''' The video's duration, path, name and size are read from the video grid row at position, and
    ''' id is converted to an Integer. Any exception, such as a failed conversion or a missing row,
    ''' is swallowed, and no preview is queued.
    ''' </summary>
    Public Sub doGenerateBackgroundVideoPreview(position As Integer, id As String) Implements FormSnapToggleFullScreen.doGenerateBackgroundVideoPreview
        Try
            doAddVideoPreviewObject(CInt(id), videogrid_getRowDataByIndex(position, "duration"), videogrid_getRowDataByIndex(position, "fullpath") & videogrid_getRowDataByIndex(position, "filename"), videogrid_getRowDataByIndex(position, "vwidth"), videogrid_getRowDataByIndex(position, "vheight"))
        Catch ex As Exception

        End Try
    End Sub

End Class
