Imports System.Collections.Concurrent
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Pictures: the picture list of the picture page (tblPictures) and its queries, the page's
''' display state, the picture viewer (frmMaxPic) and slideshows (table Slideshow).
''' </summary>
Partial Module module2

#Region "Enums"

    ''' <summary>
    ''' Tag of the items of the "Set as thumbnail" and "Save image to" menus (module1.TagCacheAndMenus): odd/even
    ''' pairs are category/folder items of the main window (1, 2) and of the viewer (3, 4); 5/6 save
    ''' a screenshot to a folder or a file, 8/9 the image itself, 7 replaces the current image and
    ''' 10/11 set the wallpaper from a screenshot or the image.
    ''' </summary>
    Public Enum setThumbAs
        this_image_thumbnail = 1
        this_image = 2
        captured_image = 3
        captured_image_with_overlay = 4
        save_as = 5
        save_as_overwrite = 6
        overwrite = 7
        save_to_image_as = 8
        save_to_image = 9
        set_as_desktp_wallpaper = 10
        set_as_desktp_wlpaper_image = 11
    End Enum

    ''' <summary>
    ''' g_slideshowParams.cmd values named in the code (doSlideshow's cases).
    ''' </summary>
    Public Enum slideshowCmd
        displayByCategory = 7
        gotoFolderFromContext = 10
    End Enum

    ''' <summary>
    ''' ImageArchiveTools.ImageArchiveSetting: 1 leaves zip/rar archives alone.
    ''' </summary>
    Public Enum checkArchiveSetting
        no_checking = 1
    End Enum

    ''' <summary>
    ''' Slideshow command of a saved slideshow picked from the toolbar's slideshow menu.
    ''' </summary>
    Public Enum enumMaxType
        image = 5
    End Enum

    ''' <summary>
    ''' iImagePage of the category and folder pages.
    ''' </summary>
    Public Enum EZFP_IMAGE_FOLDER_PAGE
        CATEGORY = 0
        SUBFOLDER = 1
    End Enum

    ''' <summary>
    ''' Commands of frmMain.handlePictureContextMenu named in the code.
    ''' </summary>
    Public Enum eContextMenu_Pictures
        eDelete = 4
    End Enum

#End Region

#Region "Constants"

    ''' <summary>
    ''' iImagePage of the category, folder and pictures pages (3 is the tag category page).
    ''' </summary>
    Public Const IMAGE_PAGE_CATEGORIES As Integer = 0
    Public Const IMAGE_PAGE_FOLDERS As Integer = 1
    Public Const IMAGE_PAGE_IMAGES As Integer = 2

#End Region

#Region "Variables"

    ''' <summary>
    ''' Pictures of the picture page, in display order (getImagesBySQLMain).
    ''' </summary>
    Public tblPictures As New List(Of pictures)
    ''' <summary>
    ''' Number of pictures of the last query (all of them, also when a page of them was taken).
    ''' </summary>
    Public totalPictureCount As Integer = 0
    Public g_imageDisplayObject As New ezfpImageDisplayObject
    ''' <summary>
    ''' Folders of the pictures listed, keyed by path (a single entry: the page shows one folder).
    ''' </summary>
    Public EZFPCurrentMediaInfo_Images As New Dictionary(Of String, ezfpCategoryPathNode)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Titles and tags being looked up for the picture page, keyed by position (bgwImageProps).
    ''' </summary>
    Public g_ezfpImageProps As New ConcurrentDictionary(Of Integer, ezfpImageProps)
    ''' <summary>
    ''' "WxH" of pictures whose dimensions were read from the file, keyed by full path.
    ''' </summary>
    Public pictureDimensionsCompleted As New Collection

    ''' <summary>
    ''' Full path of the picture the picture menus and the viewer act on.
    ''' </summary>
    Public gPicture As String = ""
    ''' <summary>
    ''' Full path (or folder/category marker) shown in the picture info dialog.
    ''' </summary>
    Public currentPicture As String = ""
    ''' <summary>
    ''' Picture page shown (IMAGE_PAGE_CATEGORIES, _FOLDERS, _IMAGES, 3 tag categories); -1 before
    ''' the first.
    ''' </summary>
    Public iImagePage As Integer = -1
    Public iLastImagePage As Integer = -1
    ''' <summary>
    ''' 1 thumbnails, 2 details, 3 grid.
    ''' </summary>
    Public imagePageView As Integer = 1
    ''' <summary>
    ''' 0 categories, 1 folders, 2 pictures, 3 tag categories: what the picture menus act on.
    ''' </summary>
    Public g_ImageObjectContext As Integer = 0
    ''' <summary>
    ''' The next picture page queries the database instead of reusing tblPictures.
    ''' </summary>
    Public brefreshPicsPage As Boolean = True
    Public bshowingPictures As Boolean = False
    Public g_UseImageISOLayout As Boolean = True
    Public animateInlineGifs As Boolean = False
    Public bViewingImageFavorites As Boolean = False
    Public bShowAllImagesInFolders As Boolean = False
    Public bFindImgDuplicates As Boolean = False
    Public bFindImgDuplicatesMsg As Boolean = False
    ''' <summary>
    ''' Field names of the details shown under a picture, in page order ("imagedetailfields" holds
    ''' the chosen ones).
    ''' </summary>
    Public ezfpImageDetailFields As String = "Filename,Title,Path,Category,Date,Filesize,Type,Dimensions,Rating,Tags"
    Public ezfpImageDetailFieldsChangedEvent As Boolean = False
    ''' <summary>
    ''' An empty query given to getImagesBySQLMain re-runs the query of the pictures listed.
    ''' </summary>
    Public usedSavedPicObjs As Boolean = False

    ''' <summary>
    ''' Folder scan of refreshPicsInFolder/autoRefreshPicturesByPath: category, its id and root.
    ''' </summary>
    Public pictureCategory As String = ""
    Public pictureCategoryId As Integer = -1
    Public pictureRootPath As String = ""
    Public bDoingAutoRefreshPictures As Boolean = False
    Public bfullpicturerefresh As Boolean = False
    ''' <summary>
    ''' A single new file of the folder to add instead of scanning the folder.
    ''' </summary>
    Public g_NewImageFile As String = ""

    ' Picture viewer (frmMaxPic)
    Public bShowingMax As Boolean = False
    Public bMaxNav As Boolean = False
    ''' <summary>
    ''' Mouse wheel in the viewer, for videos' and pictures' thumbnails: 1 zoom, 2 previous/next,
    ''' 3 scroll across, 4 scroll up and down.
    ''' </summary>
    Public MaxImageThumbMouseWheelCmd As Integer = 1
    Public MaxVideoThumbMouseWheelCmd As Integer = 1
    Public rotatedImageFile As String = ""

    ' Slideshows
    Public bSlideShowOn As Boolean = False
    Public bPauseSlideShow As Boolean = False
    ''' <summary>
    ''' The program runs only the slideshow: its end or a mouse move ends the program.
    ''' </summary>
    Public bIsMainSlideShow As Boolean = False
    Public g_slideshowParams As New slideshowParams
    Public g_picslideshowParams As New slideshowParams
    Public ezfpSlideshowEventData As slideshowEventData
    ''' <summary>
    ''' IDs of the pictures shown by the slideshow (the last 200), keyed by the ID as text.
    ''' </summary>
    Public g_SlideshowPics As New Collection
    ''' <summary>
    ''' ID of the picture the slideshow shows.
    ''' </summary>
    Public slideshowPicture As String = ""
    Public g_slideshowmenutitle As String = ""
    Public g_slideshowmenutext As String = "Play image slideshow"

    ''' <summary>
    ''' External image viewers added by the user: description by program path
    ''' ("imageviewers" config value).
    ''' </summary>
    Public g_imageViewers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' The picture shown in the viewer as cropped (temp folder).
    ''' </summary>
    Public ReadOnly Property cropImageFile() As String
        Get
            Return LocalAppDataTempFolder & "\cropimage.jpg"
        End Get
    End Property

    ''' <summary>
    ''' The viewer's picture as shown (zoomed, rotated, cropped) for copy, save and wallpaper.
    ''' </summary>
    Public ReadOnly Property captureImageFile() As String
        Get
            Return LocalAppDataTempFolder & "\captureimage.jpg"
        End Get
    End Property

    Public g_ImageArchiveTools As New ImageArchiveTools

#End Region

#Region "Picture queries"

    ''' <summary>
    ''' Pictures of a query ({0}, {1}... are params in order; extra columns of joins are ignored).
    ''' total receives the number of pictures; skip and take (0 = all) pick a part of them. The
    ''' query is kept (ezfpSQLObjectImage, or ezfpSQLObjectSlideshow while a slideshow runs) so the
    ''' list can be reloaded, sorted and saved; an empty query re-runs the kept one. The list is in
    ''' the picture sort (the folder's own sort for a single folder), or only the duplicates grouped
    ''' by checksum while duplicates are searched.
    ''' </summary>
    Public Function getImagesBySQLMain(ByRef total As Integer, ByVal skip As Integer, ByVal take As Integer, ByVal sql As String, ParamArray params() As Object) As List(Of pictures)
        Dim rows As New List(Of pictures)
        Try
            Dim args() As Object = toParamArray(params)
            If IsNothing(sql) OrElse sql.Trim.Length = 0 Then
                usedSavedPicObjs = False
                If IsNothing(ezfpSQLObjectImage) OrElse IsNothing(ezfpSQLObjectImage.SQL) OrElse ezfpSQLObjectImage.SQL.Trim.Length = 0 Then
                    total = 0
                    Return rows
                End If
                sql = ezfpSQLObjectImage.SQL
                args = toParamArray(ezfpSQLObjectImage.params)
            End If
            keepImageQuery(sql, args)

            rows = queryPictures(sql, args)

            If Not bSlideShowOn Then
                updateCurrentImageFolders(rows)
            End If

            If bFindImgDuplicates Then
                Dim dupes As New HashSet(Of String)(rows.Where(Function(p) Not String.IsNullOrEmpty(p.checksum)).GroupBy(Function(p) p.checksum).Where(Function(g) g.Count > 1).Select(Function(g) g.Key))
                rows = rows.Where(Function(p) Not String.IsNullOrEmpty(p.checksum) AndAlso dupes.Contains(p.checksum)).OrderBy(Function(p) p.checksum).ThenBy(Function(p) p.filename).ToList
            Else
                rows = sortPictures(rows, getPictureListSort())
            End If

            total = rows.Count
            If skip > 0 Then rows = rows.Skip(skip).ToList
            If take > 0 Then rows = rows.Take(take).ToList
        Catch ex As Exception
            total = 0
            rows = New List(Of pictures)
        End Try
        Return rows
    End Function

    ''' <summary>
    ''' Pictures of a query as they come ({0}, {1}... are params); an empty list on any error.
    ''' </summary>
    Public Function getImagesBySQLHelper(ByVal sql As String, ParamArray params() As Object) As List(Of pictures)
        Try
            Return queryPictures(sql, toParamArray(params))
        Catch ex As Exception
            Return New List(Of pictures)
        End Try
    End Function

    Private Function queryPictures(ByVal sql As String, ByVal params() As Object) As List(Of pictures)
        ' Only the parameters the text refers to are passed, Nothing as a database null.
        Dim used As Integer = countSqlParams(sql)
        Dim args(used - 1) As Object
        For i As Integer = 0 To used - 1
            If Not IsNothing(params) AndAlso i < params.Length AndAlso Not IsNothing(params(i)) Then
                args(i) = params(i)
            Else
                args(i) = DBNull.Value
            End If
        Next
        Return db.ExecuteStoreQuery(Of pictures)(sql, args).ToList
    End Function

    ''' <summary>
    ''' Number of parameters the query text refers to ({0} to {n-1}).
    ''' </summary>
    Private Function countSqlParams(ByVal sql As String) As Integer
        Dim used As Integer = 0
        For Each m As Match In Regex.Matches(sql & "", "\{(\d+)\}")
            used = Math.Max(used, CInt(m.Groups(1).Value) + 1)
        Next
        Return used
    End Function

    Private Function toParamArray(ByVal params As Object) As Object()
        Dim result As New List(Of Object)
        If Not IsNothing(params) Then
            For Each p As Object In CType(params, IEnumerable)
                result.Add(p)
            Next
        End If
        Return result.ToArray
    End Function

    ''' <summary>
    ''' Keeps the query of the pictures listed; the keywords of tmp_keyword (tmp_keyword2 for a
    ''' slideshow) stay with it only while it uses that table.
    ''' </summary>
    Private Sub keepImageQuery(ByVal sql As String, ByVal args() As Object)
        ' Only the parameters the text refers to are kept, in their places.
        Dim p As New Collection
        For i As Integer = 0 To countSqlParams(sql) - 1
            p.Add(If(i < args.Length AndAlso Not IsDBNull(args(i)), args(i), Nothing))
        Next
        If bSlideShowOn Then
            If IsNothing(ezfpSQLObjectSlideshow) Then Exit Sub
            Dim ssql As String = sql
            If Regex.IsMatch(ssql, "\btmp_keyword\b", RegexOptions.IgnoreCase) Then
                ' As execImagesSlideshow: the slideshow keeps its own copy of the keyword rows.
                ExecSQL("DELETE tmp_keyword2")
                ExecSQL("INSERT INTO tmp_keyword2 SELECT * from tmp_keyword")
                doReplaceImageObjTableWithSlideshowObj(ssql)
            End If
            With ezfpSQLObjectSlideshow
                .SQL = ssql
                .params = p
                If Regex.IsMatch(ssql, "\btmp_keyword2\b", RegexOptions.IgnoreCase) Then
                    If IsNothing(.keywords) OrElse .keywords.Trim.Length = 0 Then .keywords = "{HASDATA}"
                Else
                    .keywords = ""
                End If
            End With
        Else
            If IsNothing(ezfpSQLObjectImage) Then Exit Sub
            With ezfpSQLObjectImage
                .SQL = sql
                .params = p
                If Not Regex.IsMatch(sql, "\btmp_keyword\b", RegexOptions.IgnoreCase) Then .keywords = ""
            End With
        End If
    End Sub

    Private Sub updateCurrentImageFolders(ByVal rows As List(Of pictures))
        EZFPCurrentMediaInfo_Images.Clear()
        For Each p As pictures In rows
            Dim fpath As String = p.fullpath & ""
            If Not EZFPCurrentMediaInfo_Images.ContainsKey(fpath) Then
                Dim node As New ezfpCategoryPathNode
                node.path = fpath
                node.categoryid = If(p.categoryid, -1)
                node.category = getImageCategoryName(p)
                EZFPCurrentMediaInfo_Images.Add(fpath, node)
            End If
        Next
    End Sub

    Private Function getImageCategoryName(ByVal p As pictures) As String
        Try
            If p.categoryid.HasValue AndAlso gEZFP_MediaFolderCache.g_imageCategoryLookup.ContainsKey(p.categoryid.Value) Then
                Return gEZFP_MediaFolderCache.g_imageCategoryLookup(p.categoryid.Value).category
            End If
        Catch ex As Exception
        End Try
        Return p.category & ""
    End Function

    ''' <summary>
    ''' The sort of the list: the folder's own sort when it shows one folder, else the picture sort.
    ''' </summary>
    Private Function getPictureListSort() As mediaSort
        If isValidSingleImageFolder() Then
            g_imagecustomsort = getMediaFolderSortParams(EZFPCurrentMediaInfo_Images.Values(0).path, mediaTypes.picture)
            Return g_imagecustomsort
        End If
        Return g_imagesort
    End Function

    Private Function sortPictures(ByVal rows As List(Of pictures), ByVal sort As mediaSort) As List(Of pictures)
        Dim key As String = LCase(sort.key & "")
        If sort.asc Then
            Return rows.OrderBy(Function(p) getPictureSortValue(p, key)).ToList
        Else
            Return rows.OrderByDescending(Function(p) getPictureSortValue(p, key)).ToList
        End If
    End Function

    ''' <summary>
    ''' Sort keys of the picture sort menu: id, filedate, dimensions, filename, filesize, fullpath,
    ''' rating, type.
    ''' </summary>
    Private Function getPictureSortValue(ByVal p As pictures, ByVal key As String) As IComparable
        Select Case key
            Case "filedate"
                Return If(p.filedate, Date.MinValue)
            Case "dimensions"
                Return CLng(If(p.width, 0)) * CLng(If(p.height, 0))
            Case "filename"
                Return LCase(p.filename & "")
            Case "filesize"
                Return If(p.filesize, 0.0)
            Case "fullpath"
                Return LCase(p.fullpath & p.filename)
            Case "rating"
                Return CInt(If(p.rating, 0))
            Case "type"
                Return LCase(Path.GetExtension(p.filename & ""))
            Case Else
                Return p.ID
        End Select
    End Function

    ''' <summary>
    ''' The kept image query reads its keyword table as the slideshow's: tmp_keyword becomes
    ''' tmp_keyword2, which the slideshow fills from tmp_keyword and a saved slideshow restores.
    ''' </summary>
    Public Sub doReplaceImageObjTableWithSlideshowObj(ByRef sql As String)
        If IsNothing(sql) Then Exit Sub
        sql = Regex.Replace(sql, "\btmp_keyword\b", "tmp_keyword2", RegexOptions.IgnoreCase)
    End Sub

    ''' <summary>
    ''' Randomizes the order of the list in place.
    ''' </summary>
    Public Sub shuffleImages(ByRef list As List(Of pictures), ByVal rnd As Random)
        If IsNothing(list) Then Exit Sub
        For i As Integer = list.Count - 1 To 1 Step -1
            Dim j As Integer = rnd.Next(i + 1)
            Dim t As pictures = list(i)
            list(i) = list(j)
            list(j) = t
        Next
    End Sub

    ''' <summary>
    ''' ID of the picture path &amp; filename, -1 when it is not in the library.
    ''' </summary>
    Public Function getPictureIDByName(ByVal fpath As String, ByVal filename As String) As Integer
        Try
            Dim id As Integer = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM pictures WHERE fullpath = {0} AND filename = {1}", fpath & "", filename & "").FirstOrDefault
            If id = 0 AndAlso Not (fpath & "").EndsWith("\") Then
                id = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM pictures WHERE fullpath = {0} AND filename = {1}", addSlash(fpath & ""), filename & "").FirstOrDefault
            End If
            Return If(id = 0, -1, id)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Full path and file name of the picture, Nothing when the ID is unknown.
    ''' </summary>
    Public Function getPictureNameById(ByVal id As Long) As String
        Dim lst As List(Of pictures) = getImagesBySQLHelper("SELECT * FROM pictures WHERE ID = {0}", CInt(id))
        If lst.Count = 0 Then Return Nothing
        Return lst(0).fullpath & lst(0).filename
    End Function

    ''' <summary>
    ''' True when the file name has one of the picture types of the library.
    ''' </summary>
    Public Function isValidImage(ByVal filename As String) As Boolean
        Dim ext As String = LCase(Path.GetExtension(filename & ""))
        If ext.Length = 0 Then Return False
        Return Split(LCase(EZFP_IMAGE_FILE_TYPES).Replace("*", ""), ";").Contains(ext)
    End Function

    ''' <summary>
    ''' Pictures whose stored size is above maxsize bytes (or not set) get the size of their file.
    ''' </summary>
    Public Sub doFixImageFileSize(ByVal maxsize As Long, ByVal showProgress As Boolean)
        Dim lst As List(Of pictures) = getImagesBySQLHelper("SELECT * FROM pictures WHERE filesize > {0} OR filesize IS NULL OR filesize <= 0", CDbl(maxsize))
        Dim i As Integer = 0
        For Each p As pictures In lst
            i += 1
            Try
                If showProgress Then frmMain.displayStatus("Updating: " & p.fullpath & p.filename, False, CInt(i / lst.Count * 100), False)
                If File.Exists(p.fullpath & p.filename) Then
                    ExecSQL("UPDATE pictures SET filesize = {0} WHERE ID = {1}", CDbl(New FileInfo(p.fullpath & p.filename).Length), p.ID)
                End If
            Catch ex As Exception
            End Try
        Next
        If showProgress Then frmMain.displayStatus("", False, -1, False)
    End Sub

    ''' <summary>
    ''' Zip/rar picture archives directly in (or below) the folder are imported unless archives are
    ''' ignored; True when the folder has archives with pictures.
    ''' </summary>
    Public Function checkForImageArchivesWrapper(ByVal inDirectory As String, ByVal soOptions As SearchOption) As Boolean
        If g_ImageArchiveTools.ImageArchiveSetting = checkArchiveSetting.no_checking Then Return False
        Try
            Return g_ImageArchiveTools.checkForImageArchives(inDirectory, soOptions, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Picture page"

    ''' <summary>
    ''' Shows the picture page in use again: categories, folders, tag categories or the pictures
    ''' (page -1 = the page shown). refresh reads the pictures again from the database. Nothing is
    ''' done before a picture page was shown.
    ''' </summary>
    Public Sub rebuildPicturePage(Optional ByVal page As Integer = -1, Optional ByVal refresh As Boolean = False)
        Try
            Select Case iImagePage
                Case IMAGE_PAGE_CATEGORIES
                    frmMain.doRaiseImageCategoryPageEvent(refresh)
                Case IMAGE_PAGE_FOLDERS
                    frmMain.doRaiseImageFolderPageEvent(currentinavData.category, If(page > 0, page, currentinavData.page), False, 0)
                Case IMAGE_PAGE_IMAGES
                    If refresh Then brefreshPicsPage = True
                    frmMain.doRaiseImagePageEvent("", page, False, False, 0, -1, False, False, False, False)
                Case 3
                    frmMain.doRaiseImageTagCategoryPageEvent(-1, If(page > 0, page, 0), False, 0)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The display settings of a page kind of the picture panel; without one, the kind of the
    ''' picture page shown.
    ''' </summary>
    Public Sub doToggleImageDisplaySettings(Optional ByVal key As pageDisplaySettingsKey = 0)
        If key = 0 Then
            Select Case iImagePage
                Case IMAGE_PAGE_CATEGORIES : key = pageDisplaySettingsKey.image_categories
                Case IMAGE_PAGE_FOLDERS : key = pageDisplaySettingsKey.image_folders
                Case 3 : key = pageDisplaySettingsKey.image_tagcategories
                Case Else : key = pageDisplaySettingsKey.images
            End Select
        End If
        doToggleWebpageDisplaySettings(key)
    End Sub

    ''' <summary>
    ''' Starts the display state of a new picture page from its display settings and the picture
    ''' options of the settings.
    ''' </summary>
    Public Sub doInitGlobalImageSettings(ByVal ws As webpageDisplaySettings)
        Static layoutLoaded As Boolean = False
        If Not layoutLoaded Then
            layoutLoaded = True
            g_UseImageISOLayout = Not getConfigValueByParam("useimgisolayout").Equals("False", StringComparison.OrdinalIgnoreCase)
        End If
        With g_imageDisplayObject
            .tSize = If(ws.thumbSize > 0, ws.thumbSize, 100) / 100
            .tCol = If(ws.layoutColumns > 0, ws.layoutColumns, 5)
            If g_UseImageISOLayout Then
                .thperpage = If(ws.isoThumbsPerPage > 0, ws.isoThumbsPerPage, 100)
            Else
                .thperpage = .tCol * If(ws.layoutRows > 0, ws.layoutRows, 4)
            End If
            .advinfowidth = CInt(180 * .tSize)
            .mPosition = 0
            .lastPageID = -1
            .totalpicsloaded = 0
            .hasValidCachePage = False
            If IsNothing(.nextImagePageHTML) Then .nextImagePageHTML = New StringBuilder
            .nextImagePageHTML.Clear()
            .pendingScrollAction = False
            .scrollpagecnt = 0
            Try
                .continueScroll = frmSettings.chkPicContScroll.Checked
                .chkImagePageCaching = frmSettings.chkImagePageCaching.Checked
                .chkAlwaysShowMediaExtension = frmSettings.chkAlwaysShowMediaExtension.Checked
                .chkNoGifAnimations = frmSettings.chkNoGifAnimations.Checked
                .chkForcePicDimensions = frmSettings.chkForcePicDimensions.Checked
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Switches the picture page between the Isotope layout (True) and the table and shows it
    ''' again from page 1.
    ''' </summary>
    Public Sub doUpdatePictureLayout(ByVal useIsoLayout As Boolean)
        g_UseImageISOLayout = useIsoLayout
        setConfigValueByParam("useimgisolayout", CStr(useIsoLayout), Nothing, False, False)
        rebuildPicturePage(1)
    End Sub

    ''' <summary>
    ''' After pictures were added or removed: the cached counts of the folder (and its category)
    ''' are dropped so they are counted again, and the picture page's count is shown again.
    ''' </summary>
    Public Sub doUpdateImageTotals(ByVal fullpath As String)
        Try
            If Not IsNothing(fullpath) AndAlso fullpath.Trim.Length > 0 Then
                Dim folderKey As String = stripCharacters(removeSlash(fullpath))
                For Each k As String In g_imgFolderCount.Keys.ToList
                    If k.Replace(EZFP_ROOT_FOLDER, "").StartsWith(folderKey) Then g_imgFolderCount.Remove(k)
                Next
                If pictureCategory.Trim.Length > 0 Then g_imgFolderCount.Remove(EZFP_CATEGORY & stripCharacters(pictureCategory))
            End If
            If iImagePage = IMAGE_PAGE_IMAGES AndAlso Not IsNothing(tblPictures) Then
                gmediaContentInfo.displayPictures = tblPictures.Count
                execJSScript(frmMain.WebBrowser2, "$('#ezfp-image-header-cnt-display').text('" & Format(totalPictureCount, "###,###,##0") & " image" & If(totalPictureCount = 1, "", "s") & "');", True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After a picture page is shown: the selected pictures are marked on it.
    ''' </summary>
    Public Sub doAfterImagePageLoad()
        Try
            If Not IsNothing(tblPictures) AndAlso frmMain.getSelectedImages_Count() > 0 Then
                frmMain.doHighlightSelectedPictureThumbs()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tags of a tag were changed: the tags kept with the pictures listed are read again
    ''' (refreshPage shows the page again, clearTitles also reads the titles again).
    ''' </summary>
    Public Sub updatePicOptionsLabel(ByVal refreshPage As Boolean, ByVal clearTitles As Boolean)
        If IsNothing(tblPictures) Then Exit Sub
        For Each p As pictures In tblPictures
            p.tags = Nothing
            If clearTitles Then p.title = Nothing
        Next
        If refreshPage Then rebuildPicturePage(-1)
    End Sub

    ''' <summary>
    ''' True when titles are among the details shown under the pictures.
    ''' </summary>
    Public Function showImageTitle() As Boolean
        Return Split(getConfigValueByParam("imagedetailfields"), ",").Contains("Title")
    End Function

    ''' <summary>
    ''' Text of a grid column of a picture. asHtml gives the cell's markup where it has one (the
    ''' rating stars), otherwise the plain value handed to the grid's data.
    ''' </summary>
    Public Function convertmPicturestoDisplayString(ByVal p As pictures, ByVal columnid As String, ByVal idx As Integer, ByVal asHtml As Boolean) As String
        If IsNothing(p) Then Return ""
        Try
            Select Case LCase(columnid)
                Case "filename"
                    Return p.filename & ""
                Case "title"
                    Return If(p.title = "U", "", p.title)
                Case "fullpath"
                    Return p.fullpath & ""
                Case "category"
                    Return getImageCategoryName(p)
                Case "filesize"
                    Return convertNumbertoData(If(p.filesize, 0.0))
                Case "filedate"
                    Return If(p.filedate.HasValue, p.filedate.Value.ToString, "")
                Case "type"
                    Return Path.GetExtension(p.filename & "").Replace(".", "").ToLower
                Case "dimensions", "width"
                    Return If(p.width, 0) & " x " & If(p.height, 0)
                Case "rating"
                    Dim rating As Integer = CInt(If(p.rating, 0))
                    If Not asHtml Then Return CStr(rating)
                    Dim sb As New StringBuilder
                    For r As Integer = 1 To 5
                        sb.Append("<span class='cimg ezfpirating " & getRatingClass(r, rating) & "' id='g" & p.ID & "_img" & r & "' data-id='" & p.ID & "' data-x='" & r & "'></span>")
                    Next
                    Return sb.ToString
                Case "id"
                    Return CStr(p.ID)
                Case "tags"
                    Return If(p.tags = "U", "", p.tags)
            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function

#End Region

#Region "Picture properties"

    ''' <summary>
    ''' Width and height of a picture file (0 when it cannot be read); img, when given, is read
    ''' instead of the file.
    ''' </summary>
    Public Sub getPictureDimensions(ByVal filename As String, ByRef width As Integer, ByRef height As Integer, Optional ByVal img As Image = Nothing)
        width = 0
        height = 0
        Try
            If Not IsNothing(img) Then
                width = img.Width
                height = img.Height
                Exit Sub
            End If
            If LCase(Path.GetExtension(filename & "")) = ".webp" Then
                Using bmp As Bitmap = getImageFromWebP(filename)
                    If Not IsNothing(bmp) Then
                        width = bmp.Width
                        height = bmp.Height
                    End If
                End Using
                Exit Sub
            End If
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using i As Image = Image.FromStream(fs, False, False)
                    width = i.Width
                    height = i.Height
                End Using
            End Using
        Catch ex As Exception
            width = 0
            height = 0
        End Try
    End Sub

    <DllImport("libwebp", EntryPoint:="WebPGetInfo", CallingConvention:=CallingConvention.Cdecl)>
    Private Function WebPGetInfo(ByVal data As IntPtr, ByVal size As UIntPtr, ByRef width As Integer, ByRef height As Integer) As Integer
    End Function

    <DllImport("libwebp", EntryPoint:="WebPDecodeBGRAInto", CallingConvention:=CallingConvention.Cdecl)>
    Private Function WebPDecodeBGRAInto(ByVal data As IntPtr, ByVal size As UIntPtr, ByVal output As IntPtr, ByVal outputSize As Integer, ByVal stride As Integer) As IntPtr
    End Function

    <DllImport("libwebp.so.7", EntryPoint:="WebPGetInfo", CallingConvention:=CallingConvention.Cdecl)>
    Private Function WebPGetInfo7(ByVal data As IntPtr, ByVal size As UIntPtr, ByRef width As Integer, ByRef height As Integer) As Integer
    End Function

    <DllImport("libwebp.so.7", EntryPoint:="WebPDecodeBGRAInto", CallingConvention:=CallingConvention.Cdecl)>
    Private Function WebPDecodeBGRAInto7(ByVal data As IntPtr, ByVal size As UIntPtr, ByVal output As IntPtr, ByVal outputSize As Integer, ByVal stride As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' A WebP picture decoded by libwebp (libwebp.dll, or Debian's libwebp.so.7); Nothing when it
    ''' cannot be decoded.
    ''' </summary>
    Public Function getImageFromWebP(ByVal filename As String) As Bitmap
        Dim data() As Byte
        Try
            data = File.ReadAllBytes(filename)
        Catch ex As Exception
            Return Nothing
        End Try
        Dim pin As GCHandle = GCHandle.Alloc(data, GCHandleType.Pinned)
        Try
            Dim ptr As IntPtr = pin.AddrOfPinnedObject
            Dim size As New UIntPtr(CULng(data.Length))
            Dim w, h As Integer
            Dim useSo7 As Boolean = False
            Try
                If WebPGetInfo(ptr, size, w, h) = 0 Then Return Nothing
            Catch ex As DllNotFoundException
                useSo7 = True
                If WebPGetInfo7(ptr, size, w, h) = 0 Then Return Nothing
            End Try
            Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
            Dim bd As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
            Dim result As IntPtr
            Try
                If useSo7 Then
                    result = WebPDecodeBGRAInto7(ptr, size, bd.Scan0, bd.Stride * h, bd.Stride)
                Else
                    result = WebPDecodeBGRAInto(ptr, size, bd.Scan0, bd.Stride * h, bd.Stride)
                End If
            Finally
                bmp.UnlockBits(bd)
            End Try
            If result = IntPtr.Zero Then
                bmp.Dispose()
                Return Nothing
            End If
            Return bmp
        Catch ex As Exception
            Return Nothing
        Finally
            pin.Free()
        End Try
    End Function

    ''' <summary>
    ''' Metadata of a picture (Exif, IPTC, XMP...): typ 0 as rows of the media details table, any
    ''' other typ as "name: value" lines.
    ''' </summary>
    Public Function getAdvancedImageDetails(ByVal filename As String, ByVal typ As Integer) As StringBuilder
        Dim sb As New StringBuilder
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                For Each d As MetadataExtractor.Directory In MetadataExtractor.ImageMetadataReader.ReadMetadata(fs)
                    If d.Name.StartsWith("File") OrElse d.Name.Contains("Thumbnail") Then Continue For
                    For Each t As MetadataExtractor.Tag In d.Tags
                        If String.IsNullOrEmpty(t.Description) OrElse t.Description.Length > 200 Then Continue For
                        If typ = 0 Then
                            sb.Append("<tr><td class='ezfp-mdl'>" & System.Net.WebUtility.HtmlEncode(t.Name) & "</td><td class='ezfp-md'>" & System.Net.WebUtility.HtmlEncode(t.Description) & "</td></tr>")
                        Else
                            sb.Append(t.Name & ": " & t.Description & vbCrLf)
                        End If
                    Next
                Next
            End Using
        Catch ex As Exception
        End Try
        If sb.Length = 0 AndAlso typ = 0 Then sb.Append("<tr><td>No image details found</td></tr>")
        Return sb
    End Function

    ''' <summary>
    ''' Title stored in the picture file (Windows title, else the image description); "" when it
    ''' has none. rawonly returns the text as stored, otherwise trimmed of padding.
    ''' </summary>
    Public Function doGetImageTitle(ByVal filename As String, ByVal rawonly As Boolean) As String
        Dim title As String = ""
        Try
            Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                For Each d As MetadataExtractor.Directory In MetadataExtractor.ImageMetadataReader.ReadMetadata(fs)
                    If TypeOf d Is MetadataExtractor.Formats.Exif.ExifIfd0Directory Then
                        If d.ContainsTag(&H9C9B) Then title = d.GetDescription(&H9C9B)
                        If String.IsNullOrEmpty(title) AndAlso d.ContainsTag(&H10E) Then title = d.GetDescription(&H10E)
                        Exit For
                    End If
                Next
            End Using
        Catch ex As Exception
        End Try
        If IsNothing(title) Then title = ""
        If Not rawonly Then title = title.Replace(vbNullChar, "").Trim
        Return title
    End Function

    ''' <summary>
    ''' Stores the title of a picture and shows it on the picture page (unless bypassUIUpdate);
    ''' writeToFile also writes it into the file's metadata.
    ''' </summary>
    Public Sub saveImageTitle(ByVal id As Integer, ByVal filename As String, ByVal title As String, ByVal bypassUIUpdate As Boolean, ByVal writeToFile As Boolean)
        If IsNothing(title) Then title = ""
        Try
            ExecSQL("UPDATE pictures SET title = {0} WHERE ID = {1}", title, id)
            If Not IsNothing(tblPictures) Then
                For Each p As pictures In tblPictures.FindAll(Function(t) t.ID = id)
                    p.title = title
                Next
            End If
            If writeToFile Then writeImageMetadata(filename, &H9C9B, title, True)
            If Not bypassUIUpdate AndAlso iImagePage = IMAGE_PAGE_IMAGES Then
                updateInnerHTML(frmMain.WebBrowser2, "ezfp_" & id & "_title", System.Net.WebUtility.HtmlEncode(title))
                frmMain.picturegrid_doUpdateData(id, "title", title, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the tags (";"-separated) into the picture file as its keywords. Errors are shown
    ''' only for a single file (not bulk).
    ''' </summary>
    Public Sub SaveEXIFMetadata(ByVal commentinfo As String, ByVal filename As String, ByVal bulk As Boolean)
        If Not writeImageMetadata(filename, &H9C9E, commentinfo & "", True) AndAlso Not bulk Then
            frmEZFPMessageBox.showEZFPMsgBox("Unable to save the tags to " & filename, MsgBoxStyle.Information, MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Sets an Exif text property (Windows XP tags are UTF-16) of a picture file and saves it in
    ''' its own format; the file keeps its dates.
    ''' </summary>
    Private Function writeImageMetadata(ByVal filename As String, ByVal propId As Integer, ByVal value As String, ByVal unicode As Boolean) As Boolean
        Try
            If Not File.Exists(filename) Then Return False
            Dim created As Date = File.GetCreationTime(filename)
            Dim written As Date = File.GetLastWriteTime(filename)
            Dim tmpFile As String = LocalAppDataTempFolder & "\exif_" & Path.GetFileName(filename)
            Using ms As New MemoryStream(File.ReadAllBytes(filename))
                Using img As Image = Image.FromStream(ms)
                    Dim pi As PropertyItem = CType(System.Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(PropertyItem)), PropertyItem)
                    pi.Id = propId
                    If unicode Then
                        pi.Type = 1
                        pi.Value = Encoding.Unicode.GetBytes(value & vbNullChar)
                    Else
                        pi.Type = 2
                        pi.Value = Encoding.ASCII.GetBytes(value & vbNullChar)
                    End If
                    pi.Len = pi.Value.Length
                    img.SetPropertyItem(pi)
                    Dim codec As ImageCodecInfo = ImageCodecInfo.GetImageEncoders.FirstOrDefault(Function(c) c.FormatID = img.RawFormat.Guid)
                    If Not IsNothing(codec) AndAlso img.RawFormat.Guid = ImageFormat.Jpeg.Guid Then
                        Using ep As New EncoderParameters(1)
                            ep.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)
                            img.Save(getNativePath(tmpFile), codec, ep)
                        End Using
                    ElseIf Not IsNothing(codec) Then
                        img.Save(getNativePath(tmpFile), codec, Nothing)
                    Else
                        Return False
                    End If
                End Using
            End Using
            File.Copy(tmpFile, filename, True)
            File.Delete(tmpFile)
            File.SetCreationTime(filename, created)
            File.SetLastWriteTime(filename, written)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rating of a picture, given by its ID or its full path: 0 to 5 stars, stored as 0 to 10.
    ''' isFavorite marks adding to (or, with 0, removing from) the favourites, which takes a
    ''' removed picture off the favourites page. The page shows the new rating unless bypassUIUpdate.
    ''' </summary>
    Public Sub setPicRating(ByVal rating As Integer, ByVal picture As String, ByVal isFavorite As Boolean, Optional ByVal bypassUIUpdate As Boolean = False)
        Try
            If IsNothing(picture) OrElse picture.Trim.Length = 0 Then Exit Sub
            Dim id As Integer
            If IsNumeric(picture) AndAlso Not picture.Contains("\") Then
                id = CInt(picture)
            Else
                ' A full path is the picture's fullpath followed by its filename.
                Dim sep As Integer = Math.Max(picture.LastIndexOf("\"), picture.LastIndexOf("/"))
                id = getPictureIDByName(picture.Substring(0, sep + 1), picture.Substring(sep + 1))
            End If
            If id < 0 Then Exit Sub
            If rating < 0 Then rating = 0
            If rating > 5 Then rating = 5
            Dim stored As Integer = rating * 2
            ExecSQL("UPDATE pictures SET rating = {0} WHERE ID = {1}", stored, id)
            If Not IsNothing(tblPictures) Then
                For Each p As pictures In tblPictures.FindAll(Function(t) t.ID = id)
                    p.rating = CByte(stored)
                Next
            End If
            If isFavorite AndAlso rating = 0 AndAlso bViewingImageFavorites Then
                execJSScript(frmMain.WebBrowser2, "$('#" & id & "_td').remove(); $('#container').isotope('reLayout');", False)
            End If
            If Not bypassUIUpdate Then
                For r As Integer = 1 To 5
                    execJSScript(frmMain.WebBrowser2, "$('#p" & id & "_img" & r & ", #g" & id & "_img" & r & "').attr('class', 'cimg ezfpirating " & getRatingClass(r, stored) & "');", False)
                Next
                frmMain.picturegrid_doUpdateData(id, "rating", CStr(stored), True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The picture file was replaced: its size, date and dimensions are stored again (and shown
    ''' in the picture list when updateDisplay).
    ''' </summary>
    Public Sub doUpdateImagePropsInDB(ByVal id As Integer, ByVal filename As String, ByVal updateDisplay As Boolean)
        Try
            If Not File.Exists(filename) Then Exit Sub
            Dim fi As New FileInfo(filename)
            Dim w, h As Integer
            getPictureDimensions(filename, w, h, Nothing)
            ExecSQL("UPDATE pictures SET filesize = {0}, filedate = {1}, width = {2}, height = {3} WHERE ID = {4}", CDbl(fi.Length), fi.LastWriteTime, w, h, id)
            If Not IsNothing(tblPictures) Then
                For Each p As pictures In tblPictures.FindAll(Function(t) t.ID = id)
                    p.filesize = fi.Length
                    p.filedate = fi.LastWriteTime
                    p.width = w
                    p.height = h
                Next
            End If
            If updateDisplay Then frmMain.picturegrid_doUpdateData(id, "dimensions", w & "x" & h, False)
        Catch ex As Exception
        End Try
    End Sub

    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE_SENDCHANGE As Integer = 3

    ''' <summary>
    ''' Makes the picture file the desktop wallpaper.
    ''' </summary>
    Public Sub setDesktopWallpaper(ByVal filename As String)
        Try
            If IsNothing(filename) OrElse Not File.Exists(filename) Then Exit Sub
            SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, filename, SPIF_UPDATEINIFILE_SENDCHANGE)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Picture viewer"

    ''' <summary>
    ''' Shows a library picture in the viewer with navigation through the picture list (id -1: a
    ''' file outside the list). zoomOnly makes the wheel always zoom (the info dialog's picture).
    ''' </summary>
    Public Sub doShowMaxMediaThumbnail(ByVal filename As String, ByVal id As Integer, ByVal zoomOnly As Boolean, ByVal fastdropin As Boolean)
        If IsNothing(filename) OrElse filename.Trim.Length = 0 Then Exit Sub
        If Not File.Exists(filename) AndAlso g_ImageArchiveTools.ImageArchiveSetting <> checkArchiveSetting.no_checking Then
            g_ImageArchiveTools.extractImageFileFromArchive(filename, False, True)
        End If
        If Not File.Exists(filename) Then Exit Sub
        bShowingMax = True
        bMaxNav = (id > -1)
        frmMaxPic.A_MaxPicIt(filename, 0, False, "", False, Nothing, id, False, False, 1.0, "", False, zoomOnly, False, fastdropin, False, False)
        If bMaxNav Then frmMaxPic.doBuildImageSelector(id)
        frmMaxPic.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows a picture that is not in the library (a tag image, media art) in the viewer. Without
    ''' src, the media art of id is shown from the temp folder.
    ''' </summary>
    Public Sub doShowMaxMediaImage(ByVal id As String, ByVal src As String, Optional ByVal animatedropin As Boolean = False)
        If IsNothing(src) OrElse src.Trim.Length = 0 Then
            If IsNothing(id) OrElse id.Trim.Length = 0 Then Exit Sub
            src = LocalAppDataTempFolder & "\mediaart" & id & ".jpg"
        End If
        If src.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then src = New Uri(src).LocalPath
        src = src.Replace("../graphics/", LocalAppDataFolder & "\graphics\")
        If Not File.Exists(src) Then Exit Sub
        bShowingMax = True
        bMaxNav = False
        frmMaxPic.A_MaxPicIt(src, 0, False, "", False, Nothing, -1, animatedropin, False, 1.0, "", False, True, False, False, False, False)
        frmMaxPic.BringToFront()
    End Sub

    ''' <summary>
    ''' True when another screen lies directly above the screen of frm (a window moved above its
    ''' screen would show there).
    ''' </summary>
    Public Function isThereAScreenAboveMe(ByVal frm As Form) As Boolean
        Try
            Dim mine As Rectangle = Screen.FromControl(frm).Bounds
            For Each s As Screen In Screen.AllScreens
                If s.Bounds <> mine AndAlso s.Bounds.Bottom <= mine.Top AndAlso s.Bounds.Right > mine.Left AndAlso s.Bounds.Left < mine.Right Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Shows a picture (thumbnail) near the mouse or at location over frm; caption, when given, is
    ''' its title. maxWidth/maxHeight (0 = none) limit its size; delayHide hides it after about two
    ''' seconds.
    ''' </summary>
    Public Sub doShowImageHover(ByVal imgfile As String, ByVal caption As String, ByVal frm As Form, ByVal followCursor As Boolean, ByVal maxWidth As Integer, ByVal maxHeight As Integer, ByVal delayHide As Boolean, ByVal offset As Integer, ByVal topMost As Boolean, ByVal location As Point)
        Try
            If IsNothing(imgfile) OrElse Not File.Exists(imgfile) Then Exit Sub
            Dim img As Image
            Using fs As New FileStream(imgfile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using i As Image = Image.FromStream(fs)
                    img = New Bitmap(i)
                End Using
            End Using
            Dim w As Integer = img.Width, h As Integer = img.Height
            If maxWidth > 0 AndAlso w > maxWidth Then h = CInt(h * maxWidth / w) : w = maxWidth
            If maxHeight > 0 AndAlso h > maxHeight Then w = CInt(w * maxHeight / h) : h = maxHeight

            Dim pos As Point = location
            If pos.IsEmpty OrElse followCursor Then pos = New Point(Cursor.Position.X + 15 + offset, Cursor.Position.Y + 15 + offset)
            Dim scr As Rectangle = Screen.FromPoint(pos).WorkingArea
            If pos.X + w > scr.Right Then pos.X = Math.Max(scr.Left, pos.X - w - 30 - offset * 2)
            If pos.Y + h > scr.Bottom Then pos.Y = Math.Max(scr.Top, scr.Bottom - h)

            With frmTagImage
                If Not IsNothing(.picTagCategoryImage.Image) Then .picTagCategoryImage.Image.Dispose()
                .picTagCategoryImage.SizeMode = PictureBoxSizeMode.StretchImage
                .picTagCategoryImage.Image = img
                .picTagCategoryImage.Dock = DockStyle.Fill
                .Text = caption & ""
                .StartPosition = FormStartPosition.Manual
                .TopMost = topMost
                .SetBounds(pos.X, pos.Y, w, h)
                If Not .Visible Then
                    If Not IsNothing(frm) AndAlso Not frm.Equals(frmTagImage) Then .Owner = frm
                    .Show()
                End If
                If delayHide Then .enableDelayHide()
            End With
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Slideshows"

    ''' <summary>
    ''' Names of the saved slideshows, in name order.
    ''' </summary>
    Private Function getSavedSlideshowNames() As List(Of String)
        Try
            Return db.ExecuteStoreQuery(Of String)("SELECT DISTINCT name1 FROM Slideshow ORDER BY name1").ToList
        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function

    ''' <summary>
    ''' The slideshow menus: the saved slideshows in the toolbar menu and the settings' lists, and
    ''' with bHTML the page's slideshow menu appended to vPageHTML (play the page, the selected
    ''' folders, the last slideshow, the saved slideshows in columns of g_menuitemspercolumn,
    ''' settings). updateImageLibraryNodes also updates the saved slideshows in the picture library
    ''' tree and the page's menu.
    ''' </summary>
    Public Sub buildSlideshowMenu(Optional ByRef vPageHTML As StringBuilder = Nothing, Optional ByVal bHTML As Boolean = False, Optional ByVal imore As Integer = 0, Optional ByVal tot As Integer = 0, Optional ByVal updateImageLibraryNodes As Boolean = False)
        Dim names As List(Of String) = getSavedSlideshowNames()

        ezfpUserMediaCollection.Remove(3)
        ezfpUserMediaCollection.Add(3, names)

        Try
            frmSettings.lstSavedSlideShows.Items.Clear()
            frmEZFPEditSettings.lstSlideshows.Items.Clear()
            For Each n As String In names
                frmSettings.lstSavedSlideShows.Items.Add(n)
                frmEZFPEditSettings.lstSlideshows.Items.Add(n)
            Next

            With frmMain.SlideshowDropDownButton.DropDownItems
                .Clear()
                For Each n As String In names
                    Dim itm As ToolStripItem = .Add(n, Nothing, New EventHandler(AddressOf frmMain.SlideShowMenu_OnClick))
                    itm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                    itm.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                Next
                If names.Count > 0 Then
                    Dim sep As ToolStripItem = .Add("-")
                    sep.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                End If
                Dim settingsItm As ToolStripItem = .Add("Settings", Nothing, New EventHandler(AddressOf frmMain.SlideShowMenuSettings_OnClick))
                settingsItm.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                settingsItm.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            End With
        Catch ex As Exception
        End Try

        If bHTML AndAlso Not IsNothing(vPageHTML) Then
            Dim htmlContents As New StringBuilder
            htmlContents.Append("<div class='mnucontainerbr'><div class='mnublock'><ul class='mnucc'>")
            htmlContents.Append("<li class='mnutc' onclick='window.external.doRaiseSlideshowEvent(1);'><span class='mnut'>" & System.Net.WebUtility.HtmlEncode(g_slideshowmenutext) & "</span></li>")
            If iImagePage = IMAGE_PAGE_FOLDERS AndAlso g_selectedImageFolders.Count > 0 Then
                htmlContents.Append("<li class='mnutc' onclick='window.external.doRaiseSlideshowEvent(2);'><span class='mnut'>Play slideshow of selected folders</span></li>")
            End If
            If g_slideshowParams.cmd > 0 Then
                htmlContents.Append("<li class='mnutc' onclick='window.external.doRaiseSlideshowEvent(3);'><span class='mnut'>Play last slideshow</span></li>")
            End If
            If names.Count > 0 Then
                htmlContents.Append("<li><div style='height:10px;' class='mnus-noline'></div></li>")
                htmlContents.Append("<li class='mnutc-hdr'><span class=""mnu-hdr"">Saved Slideshows" & getSettingsMenuIconPNG(5) & "</span></li>")
                Dim incolumn As Integer = 0
                For i As Integer = 0 To names.Count - 1
                    If incolumn = g_menuitemspercolumn AndAlso g_menuitemspercolumn > 0 Then
                        incolumn = 0
                        htmlContents.Append("</ul></div><div class='mnublock'><ul class='mnucc'>")
                        htmlContents.Append("<li class='mnutc-hdr' style='border-left:none !important;'>&nbsp;</li>")
                    End If
                    incolumn += 1
                    htmlContents.Append("<li class='mnutc ezfp-slideshow-menuitem' id='slideshow_" & stripCharacters(names(i)) & "' data-idx='" & i & "'>")
                    htmlContents.Append("<span class='mnut'>" & System.Net.WebUtility.HtmlEncode(names(i)) & "</span></li>")
                Next
            End If
            htmlContents.Append("<li><div style='height:10px;' class='mnus-noline'></div></li>")
            htmlContents.Append("<li class='mnutc' onclick='window.external.doRaiseSlideshowEvent(5);'><span class='mnut'>Slideshow settings...</span></li>")
            htmlContents.Append("</ul></div></div>")
            vPageHTML.Append(htmlContents.ToString)
        End If

        If updateImageLibraryNodes Then
            Try
                frmMain.doFolderPicExpanded("Slideshows", 3, "")
                execJSScript(frmMain.wbFolderPics, "doUpdateNodeDataByKey(""ezfpslideshows"");", False)
                If mediaType = mediaTypes.pictures Then frmMain.showMenuMore(4, 0, 0)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes the page's slideshow menu.
    ''' </summary>
    Public Sub doHideSlideShowMenu()
        execJSScript(frmMain.WebBrowser2, "HideMenu('slideshowmenu');", False)
    End Sub

    ''' <summary>
    ''' The pictures of a saved slideshow: its query (rows up to "SSPARAMS"), the parameters (up
    ''' to "KEYWORDS") and the rows of tmp_keyword2 it reads (put back unless bypassKeywords).
    ''' total receives the number of pictures; take (0 = all) limits the list.
    ''' </summary>
    Public Function getSlideShowImages(ByVal slideshowName As String, ByRef total As Integer, Optional ByVal bypassKeywords As Boolean = False, Optional ByVal take As Integer = 0) As List(Of pictures)
        Dim sql As New StringBuilder
        Dim params As New List(Of Object)
        Dim keywords As New List(Of String)
        Dim section As Integer = 0
        total = 0
        Try
            For Each v As String In db.ExecuteStoreQuery(Of String)("SELECT value1 FROM Slideshow WHERE name1 = {0} ORDER BY ID", slideshowName)
                Select Case v
                    Case "SSPARAMS"
                        section = 1
                    Case "KEYWORDS"
                        section = 2
                    Case Else
                        Select Case section
                            Case 0 : sql.Append(v)
                            Case 1 : params.Add(v)
                            Case 2 : keywords.Add(v)
                        End Select
                End Select
            Next
        Catch ex As Exception
            Return New List(Of pictures)
        End Try
        If sql.Length = 0 Then Return New List(Of pictures)
        If keywords.Count > 0 AndAlso Not bypassKeywords Then
            ExecSQL("DELETE FROM tmp_keyword2")
            For Each k As String In keywords
                ExecSQL("INSERT INTO tmp_keyword2 (tmpkeyword) VALUES ({0})", k)
            Next
        End If
        Return getImagesBySQLMain(total, 0, take, sql.ToString, params.ToArray)
    End Function

    ''' <summary>
    ''' Plays the slideshow played last again (or the page's when none was played).
    ''' </summary>
    Public Sub doPlayLastSlideshow()
        If g_slideshowParams.cmd > 0 Then
            g_slideshowParams.totalcnt = 0
            frmMain.doSlideshow()
        Else
            frmMain.execPageSlideshow()
        End If
    End Sub

    ''' <summary>
    ''' Remembers the saved slideshow the screensaver plays ("slideshowscreensaver").
    ''' </summary>
    Public Sub setSlideshowAsScreensaver(ByVal slideshowName As String)
        If IsNothing(slideshowName) OrElse slideshowName.Trim.Length = 0 Then Exit Sub
        setConfigValueByParam("slideshowscreensaver", slideshowName, Nothing, False, False)
        frmEZFPMessageBox.showEZFPMsgBox("Slideshow <b>" & slideshowName & "</b> is the screensaver slideshow", MsgBoxStyle.Information, MsgBoxStyle.OkOnly)
    End Sub

#End Region

#Region "Image viewers"

    ''' <summary>
    ''' Adds an external image viewer (program path and description) to the saved viewers.
    ''' </summary>
    Public Sub doInsertImageViewerSetting(ByVal description As String, ByVal exename As String)
        If IsNothing(exename) OrElse exename.Trim.Length = 0 Then Exit Sub
        loadImageViewers()
        g_imageViewers(exename) = description & ""
        setConfigValueByParam("imageviewers", String.Join(UDELIM & UDELIM, g_imageViewers.Select(Function(kv) kv.Value & UDELIM & kv.Key)), Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Reads the saved image viewers and lists them in the "Open image with" menu.
    ''' </summary>
    Public Sub doLoadImageViewerSettings()
        loadImageViewers()
        Try
            If IsNothing(g_ViewImageMenuStrip) Then Exit Sub
            With g_ViewImageMenuStrip.viewCustomizableContextMenuStrip.Items
                For i As Integer = .Count - 1 To 0 Step -1
                    If (.Item(i).Tag & "").ToString.StartsWith("EXE:") Then .RemoveAt(i)
                Next
                For Each kv As KeyValuePair(Of String, String) In g_imageViewers
                    Dim m As ToolStripItem = .Add(If(kv.Value.Length > 0, kv.Value, Path.GetFileName(kv.Key)), Nothing, New EventHandler(AddressOf frmMain.PictureOpenWith_OnClick))
                    m.Tag = "EXE:" & kv.Key
                    m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                    m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                Next
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub loadImageViewers()
        g_imageViewers.Clear()
        For Each entry As String In Split(getConfigValueByParam("imageviewers"), UDELIM & UDELIM)
            Dim parts() As String = Split(entry, UDELIM)
            If parts.Length = 2 AndAlso parts(1).Trim.Length > 0 Then g_imageViewers(parts(1)) = parts(0)
        Next
    End Sub

#End Region

End Module
