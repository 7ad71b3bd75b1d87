Imports System.IO
Imports System.Text

''' <summary>
''' Tags: tag categories (searchCrit, built from the SEARCHTAGINFO rows of searchcriteria), the tags
''' assigned to media (keyword rows, keytags = "tag1" "tag2"), recent and uncategorized tags, tag
''' images (tag_images\&lt;category&gt;\&lt;tag&gt;.jpg), tag pages and the tag category presets.
''' </summary>
Partial Module module2

#Region "Enums"

    ''' <summary>Commands of the tag menu (TagMenuStrip), handled by frmMain.addTagFromMenu_OnClick.</summary>
    Public Enum usertagactions
        DropDownMenu = 0
        addTag = 1
        addTagGroup = 2
        addImageTagGroup = 3
        clearAllTags = 4
        addNewTag = 5
        parseFilenameToTags = 6
        addTagCategoryTags = 7
        editTagGroups = 8
        rmvRecentTags = 9
        rmvSelectedTags = 12
        copyTags = 13
        pasteTags = 14
        importMetadata = 15
        importNfo = 16
        clearCast = 17
    End Enum

    ''' <summary>Commands of doVideoTagCountCommand / doImageTagCountCommand (0 list ... 4 clear).</summary>
    Public Enum doTagCountCommandType
        checkItems = 0
        add = 1
        update = 2
        remove = 3
        reset = 4
    End Enum

    ''' <summary>Entries of the "add tag category" menu (VideoSearch.menuAddTagCategory).</summary>
    Public Enum addTagCategoryMenuOptions
        category_new = 0
        category_uncategorized = 1
        category_preset_header = 2
        category_preset = 3
        category_hide = 4
    End Enum

    Public Enum addTagCategoryMenuFlags
        category_new = -1
    End Enum

#End Region

#Region "Globals"

    ''' <summary>Suffixes of a search keyword: the whole tag only ("==") or media without the tag ("--").</summary>
    Public Const EZFP_EXACT_TAG As String = "=="
    Public Const EZFP_EXCLUDE_TAG As String = "--"
    Private Const EZFP_ADULT_PERFORMER_CATEGORY As String = "Performers (adult)"
    Private Const EZFP_MAX_RECENT_TAGS As Integer = 20
    Private Const EZFP_TAG_MAXLENGTH As Integer = 250

    Public LocalAppTagImageFolder As String = Application.StartupPath & "\tag_images"

    ''' <summary>
    ''' One Collection per tag category. Item 1 is the header "assignment UDELIM category" (N none,
    ''' M videos, P images, B both) keyed by the category; the tag values follow, keyed by value.
    ''' </summary>
    Public searchCrit As searchCriteriaList
    Public g_TagCategoryCollectionCache As New TagCategoryCollectionCache
    ''' <summary>':'-separated lower-case names of the categories whose tags are cast (setting tagcategorycast).</summary>
    Public g_tagcategorycast As String = ""

    ' Tag category pages: the (filtered) category collection shown and the tiles selected in it.
    Public g_VideoTagCategory As New Collection
    Public g_ImageTagCategory As New Collection
    Public g_VideoTagCategoryidx As Integer = 0
    Public g_ImageTagCategoryidx As Integer = 0
    Public g_selectedVideoTagCategories As New List(Of Integer)
    Public g_selectedImageTagCategories As New List(Of Integer)
    Public g_vidTagCount As New Dictionary(Of String, ezfpTagCntParams)
    Public g_imgTagCount As New Dictionary(Of String, ezfpTagCntParams)

    ' Tags assigned to the item shown (media info), to the tag group edited (presets). Keys are the
    ' lower-case tag, values the tag.
    Public g_movieInfoKeywords As New Dictionary(Of String, String)
    Public g_pictureInfoKeywords As New Dictionary(Of String, String)
    Public g_moviePresetKeywords As New Dictionary(Of String, String)
    Public g_picturePresetKeywords As New Dictionary(Of String, String)
    Public g_ClipboardTags As Dictionary(Of String, String)

    ''' <summary>Tags used by media but in no tag category; key lower-case tag, value the tag.</summary>
    Public uncategorizedTags As New Dictionary(Of String, String)

    ' Tags checked in the tag trees (Collection keyed by tag) and, in search mode, their node keys.
    Public vidcheckedtags As New Collection
    Public piccheckedtags As New Collection
    Public vidcheckedtagkeys As New Dictionary(Of String, String)
    Public piccheckedtagkeys As New Dictionary(Of String, String)

    Public ezfpVideoTagsAutoCompleteList As New AutoCompleteStringCollection
    Public ezfpImageTagsAutoCompleteList As New AutoCompleteStringCollection

    Public g_CancelLightboxCastProcess As Boolean = False
    Private bUpdatingTagInformation As Boolean = False
    ''' <summary>Tag image files of each category folder, kept until the folder changes.</summary>
    Private tagImageFolderCache As New Dictionary(Of String, KeyValuePair(Of Date, Dictionary(Of String, String)))(StringComparer.OrdinalIgnoreCase)
    Public g_IsEditTagEvent As Boolean = False

#End Region

#Region "Tag values and categories"

    ''' <summary>
    ''' Splits a header entry of searchCrit ("M" UDELIM "Genre") into its assignment and category. A
    ''' value without UDELIM is a plain category and gets an empty assignment.
    ''' </summary>
    Public Sub doParseAssignmentAndTagCategory(ByRef assignment As String, ByRef category As String)
        If IsNothing(category) Then
            category = ""
            assignment = ""
            Exit Sub
        End If
        Dim p As Integer = category.IndexOf(UDELIM)
        If p > -1 Then
            assignment = category.Substring(0, p)
            category = category.Substring(p + UDELIM.Length)
        Else
            assignment = ""
        End If
    End Sub

    ''' <summary>
    ''' Cleans a tag: quotes, tabs and line breaks go (keytags keeps each tag in quotes), runs of
    ''' spaces become one, and the length is cut to 250. capitalize upper-cases the first letter of
    ''' every word (tags imported from TMDb, metadata and cast names).
    ''' </summary>
    Public Function formatTag(ByVal tag As String, Optional ByVal capitalize As Boolean = True) As String
        If IsNothing(tag) Then Return ""
        Dim s As String = tag.Replace("""", "").Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(UDELIM, "")
        Do While s.Contains("  ")
            s = s.Replace("  ", " ")
        Loop
        s = s.Trim
        If capitalize AndAlso s.Length > 0 Then
            Dim words() As String = Split(s, " ")
            For i As Integer = 0 To words.Length - 1
                If words(i).Length > 0 Then words(i) = Char.ToUpper(words(i)(0)) & words(i).Substring(1)
            Next
            s = String.Join(" ", words)
        End If
        If s.Length > EZFP_TAG_MAXLENGTH Then s = s.Substring(0, EZFP_TAG_MAXLENGTH).Trim
        Return s
    End Function

    ''' <summary>Tags of a keytags value ("cat" "dog"), without quotes and blanks.</summary>
    Private Function getTagsFromKeytags(ByVal keytags As String) As List(Of String)
        Dim result As New List(Of String)
        If IsNothing(keytags) OrElse keytags.Trim.Length = 0 Then Return result
        For Each s As String In Split(keytags.Trim, """ """)
            s = s.Replace("""", "").Trim
            If s.Length > 0 Then result.Add(s)
        Next
        Return result
    End Function

    ''' <summary>Category id of an image (mtype 1) or video (any other mtype) category, -1 when there is none.</summary>
    Public Function getCategoryIdByName(ByVal category As String, Optional ByVal mtype As Integer = 0) As Integer
        Try
            If IsNothing(category) OrElse IsNothing(db) Then Return -1
            Dim ids As List(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT id FROM categories WHERE category = {0} AND mtype = {1}", category.Trim, If(mtype = 1, 1, 0)).ToList
            If ids.Count > 0 Then Return ids(0)
        Catch ex As Exception
        End Try
        Return -1
    End Function

    ''' <summary>Name of the category of entry catIdx of searchCrit, "" when there is none.</summary>
    Private Function getSearchCritCategory(ByVal catIdx As Integer, Optional ByRef assignment As String = "") As String
        Dim category As String = ""
        assignment = ""
        If Not IsNothing(searchCrit) AndAlso catIdx > -1 AndAlso catIdx < searchCrit.Count AndAlso Not IsNothing(searchCrit(catIdx)) Then
            category = CStr(searchCrit(catIdx).Item(1))
            doParseAssignmentAndTagCategory(assignment, category)
        End If
        Return category
    End Function

    ''' <summary>Position (2 to Count) of tag in a category collection, -1 when it is not there.</summary>
    Private Function getTagPositionInCategory(ByVal col As Collection, ByVal tag As String) As Integer
        If IsNothing(col) OrElse IsNothing(tag) OrElse tag.Trim.Length = 0 Then Return -1
        ' Collection keys compare without case, so Contains is the quick test before the walk.
        If Not col.Contains(tag.Trim) Then Return -1
        For i As Integer = 2 To col.Count
            If String.Equals(CStr(col(i)), tag.Trim, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Real categories (not recent or uncategorized tags) holding tag, from searchCrit or, before
    ''' it is built, from the database.
    ''' </summary>
    Private Function getCategoriesOfTag(ByVal tag As String) As List(Of String)
        Dim result As New List(Of String)
        If IsNothing(tag) OrElse tag.Trim.Length = 0 Then Return result
        Try
            If Not IsNothing(searchCrit) Then
                For i As Integer = 0 To searchCrit.Count - 1
                    Dim category As String = getSearchCritCategory(i)
                    If category <> EZFP_RECENT_TAGS AndAlso category <> EZFP_UNCATEGORIZED_TAGS Then
                        If getTagPositionInCategory(searchCrit(i), tag) > -1 Then result.Add(category)
                    End If
                Next
            ElseIf Not IsNothing(db) Then
                For Each c As String In db.ExecuteStoreQuery(Of String)("SELECT DISTINCT category FROM searchcriteria WHERE movie = {0} AND value1 = {1} AND category <> {2} AND category <> {3}", "SEARCHTAGINFO", tag.Trim, EZFP_RECENT_TAGS, EZFP_UNCATEGORIZED_TAGS).ToList
                    result.Add(c)
                Next
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>First category holding tag, "" when the tag is in no category.</summary>
    Public Function getTagCategoryFromTag(ByVal tag As String) As String
        Dim cats As List(Of String) = getCategoriesOfTag(tag)
        Return If(cats.Count > 0, cats(0), "")
    End Function

    ''' <summary>True when category is listed in g_tagcategorycast (setting tagcategorycast).</summary>
    Public Function isTagCategoryCast(ByVal category As String) As Boolean
        If IsNothing(category) OrElse category.Trim.Length = 0 OrElse IsNothing(g_tagcategorycast) Then Return False
        Dim c As String = LCase(category.Replace("<", "").Replace(">", "").Trim)
        For Each s As String In Split(LCase(g_tagcategorycast), ":")
            If s.Trim = c Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when tag is a value of a cast category. matchCase also compares the letter case;
    ''' excludeAdult leaves the adult performer category out.
    ''' </summary>
    Public Function isTagCast(ByVal tag As String, ByVal matchCase As Boolean, ByVal excludeAdult As Boolean) As Boolean
        For Each category As String In getCategoriesOfTag(tag)
            If isTagCategoryCast(category) AndAlso Not (excludeAdult AndAlso isAdultTagCategory(category)) Then
                If Not matchCase Then Return True
                Dim idx As Integer = getTagCategoryIdxByName(category)
                If idx > -1 Then
                    Dim pos As Integer = getTagPositionInCategory(searchCrit(idx), tag)
                    If pos > -1 AndAlso CStr(searchCrit(idx)(pos)) = tag.Trim Then Return True
                Else
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Private Function findCategoryByName(ByVal name As String) As String
        If Not IsNothing(searchCrit) Then
            For i As Integer = 0 To searchCrit.Count - 1
                Dim category As String = getSearchCritCategory(i)
                If String.Equals(category, name, StringComparison.OrdinalIgnoreCase) Then Return category
            Next
        End If
        Return ""
    End Function

    ''' <summary>Name of the actors category (preset Actors), "" when there is none.</summary>
    Public Function getActorCategory() As String
        Return findCategoryByName("Actors")
    End Function

    ''' <summary>Name of the actresses category (preset Actresses), "" when there is none.</summary>
    Public Function getActressCategory() As String
        Return findCategoryByName("Actresses")
    End Function

    ''' <summary>
    ''' Name of the adult performer category (preset Adult). Before the preset is imported the
    ''' preset's name is returned, so performers added to it create the category.
    ''' </summary>
    Public Function getAdultPerformerTagCategory() As String
        Dim category As String = findCategoryByName(EZFP_ADULT_PERFORMER_CATEGORY)
        Return If(category.Length > 0, category, EZFP_ADULT_PERFORMER_CATEGORY)
    End Function

    Public Function isAdultTagCategory(ByVal category As String) As Boolean
        If IsNothing(category) Then Return False
        Return String.Equals(category.Replace("<", "").Replace(">", "").Trim, getAdultPerformerTagCategory(), StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function isTagInAdultTagCategory(ByVal tag As String) As Boolean
        For Each category As String In getCategoriesOfTag(tag)
            If isAdultTagCategory(category) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Splits a person's name into first name(s) and last name for mediaart.name1/name2: "John
    ''' Smith" gives John and Smith, a single word is the first name.
    ''' </summary>
    Public Sub parseTagIntoNames(ByVal tag As String, ByRef name1 As String, ByRef name2 As String)
        name1 = ""
        name2 = ""
        If IsNothing(tag) Then Exit Sub
        Dim s As String = formatTag(tag, False)
        Dim p As Integer = s.LastIndexOf(" ")
        If p > 0 Then
            name1 = s.Substring(0, p).Trim
            name2 = s.Substring(p + 1).Trim
        Else
            name1 = s
        End If
    End Sub

    ''' <summary>
    ''' Formats a new category name and checks it: not blank, usable as a folder name (tag images),
    ''' not a reserved name and not an existing category. Shows why when it is refused.
    ''' </summary>
    Public Function doFormatAndValidateTagCategory(ByRef category As String) As Boolean
        Dim msg As String = ""
        category = formatTag(category, False).Replace("<", "").Replace(">", "").Trim
        If category.Length = 0 Then Return False
        If category.IndexOfAny(Path.GetInvalidFileNameChars()) > -1 OrElse category.IndexOfAny("\/:*?""<>|".ToCharArray) > -1 Then
            msg = "A category name cannot contain any of the following:" & vbCrLf & "<b>" & getInvalidFileChars() & "</b>"
        ElseIf category.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", ""), StringComparison.OrdinalIgnoreCase) OrElse
               category.Equals(EZFP_UNCATEGORIZED_TAGS.Replace("<", "").Replace(">", ""), StringComparison.OrdinalIgnoreCase) OrElse
               category.Equals(EZFP_SAVED_TAGS.Replace("<", "").Replace(">", ""), StringComparison.OrdinalIgnoreCase) Then
            msg = "<b>" & category & "</b> is a reserved name"
        Else
            Try
                If db.ExecuteStoreQuery(Of Integer)("SELECT COUNT(*) FROM searchcriteria WHERE movie = {0} AND category = {1}", "SEARCHTAGINFO", category).FirstOrDefault > 0 Then
                    msg = "Tag category <b>" & category & "</b> already exists"
                End If
            Catch ex As Exception
            End Try
        End If
        If msg.Length > 0 Then
            frmEZFPMessageBox.showEZFPMsgBox(msg, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
            Return False
        End If
        Return True
    End Function

#End Region

#Region "Tag images"

    ''' <summary>
    ''' File name (with extension) of the image of tag in tag_images\category, "" when there is none.
    ''' Names are compared without case.
    ''' </summary>
    Public Function getTagImageFilename(ByVal category As String, ByVal tag As String) As String
        If IsNothing(category) OrElse IsNothing(tag) OrElse category.Trim.Length = 0 OrElse tag.Trim.Length = 0 Then Return ""
        Dim f As String = ""
        If getTagImageFileList(category).TryGetValue(tag.Trim, f) Then Return f
        Return ""
    End Function

    ''' <summary>
    ''' Full path of the image of tag in category. Without one it is "" when returnBlank is set,
    ''' otherwise the person placeholder for a cast category or the tag placeholder.
    ''' </summary>
    Public Function getTagImageByCategory(ByVal category As String, ByVal tag As String, ByVal returnBlank As Boolean) As String
        Dim f As String = getTagImageFilename(category, tag)
        If f.Length > 0 Then Return LocalAppTagImageFolder & "\" & category.Replace("<", "").Replace(">", "") & "\" & f
        If returnBlank Then Return ""
        Return If(isTagCategoryCast(category), EZFP_THUMBNAIL_PERSON, EZFP_THUMBNAIL_TAG)
    End Function

    ''' <summary>Placeholder image file of a tag without image: a person for cast, a tag otherwise.</summary>
    Public Function getLocalTagCastImage(ByVal tag As String) As String
        Return Path.Combine(LocalAppDataFolder, If(isTagCast(tag, False, False), "graphics\person.png", "graphics\empty-tag.png"))
    End Function

    ''' <summary>
    ''' True when tag has an image in one of its categories: catIdx gets the category's position in
    ''' searchCrit and imagePath the image file. buildHTML also fills the attributes a tag span of
    ''' a page needs to show the image on mouse-over (tooltipAttr, imgAttr, style). With
    ''' allCategories False only categories assigned to the media type shown count; castOnly and
    ''' excludeAdult narrow the categories further.
    ''' </summary>
    Public Function hasCustomTagImage(ByVal tag As String, ByRef tooltipAttr As String, ByRef imgAttr As String, ByRef style As String,
                                      ByVal buildHTML As Boolean, ByRef catIdx As Integer, ByRef imagePath As String,
                                      ByVal allCategories As Boolean, ByVal castOnly As Boolean, ByVal excludeAdult As Boolean) As Boolean
        Try
            If Not enableTagImages OrElse IsNothing(searchCrit) OrElse IsNothing(tag) OrElse tag.Trim.Length = 0 Then Return False
            For i As Integer = 0 To searchCrit.Count - 1
                Dim assignment As String = ""
                Dim category As String = getSearchCritCategory(i, assignment)
                If category = EZFP_RECENT_TAGS OrElse category = EZFP_UNCATEGORIZED_TAGS Then Continue For
                If Not allCategories AndAlso Not isAssignedToMediaType(assignment, mediaType) Then Continue For
                If castOnly AndAlso Not isTagCategoryCast(category) Then Continue For
                If excludeAdult AndAlso isAdultTagCategory(category) Then Continue For
                Dim pos As Integer = getTagPositionInCategory(searchCrit(i), tag)
                If pos = -1 Then Continue For
                Dim f As String = getTagImageFilename(category, tag)
                If f.Length = 0 Then Continue For

                catIdx = i
                imagePath = LocalAppTagImageFolder & "\" & category & "\" & f
                If buildHTML Then
                    style = "border-bottom:1px dotted;"
                    imgAttr = " data-idx='" & i & "' data-tag='" & System.Net.WebUtility.HtmlEncode(tag).Replace("'", "&#39;") & "'"
                    tooltipAttr = " onmouseover='window.external.doShowTagImage(" & i & ", " & pos & ", """ & EscapeHTML(imagePath).Replace("'", "&#39;") & """);' onmouseout='window.external.doHideTagImage();'"
                End If
                Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>True when a category with this assignment letter shows for videos (0) or images (1).</summary>
    Private Function isAssignedToMediaType(ByVal assignment As String, ByVal mtype As Integer) As Boolean
        Select Case assignment
            Case "B"
                Return True
            Case "M"
                Return mtype = 0
            Case "P"
                Return mtype = 1
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Shows the image of item itm of tag category d (or the file tpath) in frmTagImage beside the
    ''' cursor, owned by frm. delayHide closes it again after two seconds.
    ''' </summary>
    Public Sub showTagImage(ByVal d As Integer, ByVal itm As Integer, ByVal tpath As String, ByRef frm As Form, Optional ByVal delayHide As Boolean = False)
        Try
            If Not enableTagImages Then Exit Sub
            Dim imgPath As String = If(tpath, "")
            If (imgPath.Length = 0 OrElse Not File.Exists(imgPath)) AndAlso itm > 1 Then
                Dim category As String = getSearchCritCategory(d)
                If category.Length > 0 AndAlso itm <= searchCrit(d).Count Then imgPath = getTagImageByCategory(category, CStr(searchCrit(d)(itm)), True)
            End If
            If imgPath.Length = 0 OrElse Not File.Exists(imgPath) Then Exit Sub

            Dim img As Bitmap
            Using fs As New FileStream(imgPath, FileMode.Open, FileAccess.Read)
                Using src As Image = Image.FromStream(fs)
                    img = New Bitmap(src)
                End Using
            End Using

            ' The image keeps its proportions within 300 x 300 (scaled for the DPI).
            Dim maxSize As Integer = CInt(300 * If(EZFP_DPI > 0, EZFP_DPI / 96, 1))
            Dim scale As Double = Math.Min(1.0, Math.Min(maxSize / img.Width, maxSize / img.Height))
            Dim w As Integer = Math.Max(1, CInt(img.Width * scale))
            Dim h As Integer = Math.Max(1, CInt(img.Height * scale))

            If Not IsNothing(frmTagImage.picTagCategoryImage.Image) Then frmTagImage.picTagCategoryImage.Image.Dispose()
            frmTagImage.picTagCategoryImage.Image = img
            frmTagImage.ClientSize = New Size(w + 2, h + 2)

            Dim area As Rectangle = Screen.FromPoint(Cursor.Position).WorkingArea
            Dim x As Integer = Cursor.Position.X + 20
            Dim y As Integer = Cursor.Position.Y + 20
            If x + frmTagImage.Width > area.Right Then x = Cursor.Position.X - frmTagImage.Width - 20
            If y + frmTagImage.Height > area.Bottom Then y = area.Bottom - frmTagImage.Height
            frmTagImage.Location = New Point(Math.Max(area.Left, x), Math.Max(area.Top, y))

            If frmTagImage.Visible Then
                frmTagImage.Refresh()
            Else
                frmTagImage.Show(frm)
                If Not IsNothing(frm) Then frm.Activate()
            End If
            If delayHide Then frmTagImage.enableDelayHide()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Shows the image of tag from the tag category at position idx of searchCrit.</summary>
    Public Sub doGlobalShowTagImageByIdx(ByVal idx As Integer, ByVal tag As String, ByRef frm As Form)
        Dim category As String = getSearchCritCategory(idx)
        If category.Length = 0 Then Exit Sub
        showTagImage(idx, getTagPositionInCategory(searchCrit(idx), tag), getTagImageByCategory(category, tag, True), frm, True)
    End Sub

#End Region

#Region "Assigned tags (keyword rows)"

    ''' <summary>True for the keys that name no keyword row (search page, multiple selection).</summary>
    Private Function isPseudoContentKey(ByVal contentKey As String) As Boolean
        Return IsNothing(contentKey) OrElse contentKey.Trim.Length = 0 OrElse contentKey = "EZFPUTIL" OrElse contentKey = "EZFPMULTI"
    End Function

    ''' <summary>
    ''' The key and type a keyword row is stored under: clips are "{CLIP}name" (callers pass the name
    ''' with or without the prefix), tag groups keep their prefixed name with the preset type.
    ''' </summary>
    Private Sub normalizeKeywordKey(ByRef contentKey As String, ByRef medType As Integer)
        If contentKey.StartsWith(EZFP_VIDEO_TAG_GROUP) Then
            medType = mediaTypes.moviepreset
        ElseIf contentKey.StartsWith(EZFP_IMAGE_TAG_GROUP) Then
            medType = mediaTypes.picturepreset
        ElseIf medType = mediaTypes.clips OrElse contentKey.StartsWith(EZFP_CONTENT_CLIP) Then
            medType = mediaTypes.clips
            contentKey = EZFP_CONTENT_CLIP & contentKey.Replace(EZFP_CONTENT_CLIP, "")
        ElseIf medType = mediaTypes.movies Then
            ' Some callers pass the media type shown (0 videos, 1 images) for a file.
            medType = mediaTypes.movie
        ElseIf medType = mediaTypes.pictures Then
            medType = mediaTypes.picture
        ElseIf medType = mediaTypes.pictfolder Then
            medType = mediaTypes.imagefolder
        ElseIf medType = mediaTypes.pictmultifolder Then
            medType = mediaTypes.multifolder
        End If
    End Sub

    ''' <summary>Tags stored for one item: by clip ID for clips, by key and type otherwise (or by media ID).</summary>
    Private Function getAssignedTagsFromDB(ByVal contentKey As String, ByVal medType As Integer, ByVal contentID As String) As List(Of String)
        Dim result As New List(Of String)
        Try
            Dim rid As Integer = -1
            If Not IsNothing(contentID) AndAlso contentID.Trim.Length > 0 Then Integer.TryParse(contentID.Trim, rid)
            Dim rows As New List(Of String)
            If medType = mediaTypes.clips AndAlso rid > -1 Then
                rows = db.ExecuteStoreQuery(Of String)("SELECT keytags FROM keyword WHERE type = {0} AND remoteID = {1}", medType, rid).ToList
            End If
            If rows.Count = 0 Then
                rows = db.ExecuteStoreQuery(Of String)("SELECT keytags FROM keyword WHERE keyword = {0} AND type = {1}", contentKey, medType).ToList
            End If
            If rows.Count = 0 AndAlso rid > 0 AndAlso (medType = mediaTypes.movie OrElse medType = mediaTypes.picture) Then
                rows = db.ExecuteStoreQuery(Of String)("SELECT keytags FROM keyword WHERE type = {0} AND remoteID = {1}", medType, rid).ToList
            End If
            For Each keytags As String In rows
                result.AddRange(getTagsFromKeytags(keytags))
            Next
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Adds the tags stored for an item (file path, "{FOLDER}path", "{CATEGORY}name", "{CLIP}name",
    ''' tag group name) to keywords (key lower-case tag, value tag) and, unless bypassUI, shows them
    ''' in wb. medType is the keyword type (mediaTypes.movie, picture, videofolder, ..., clips);
    ''' contentID the clip or media ID when known. bMultipleSelection starts an empty list for a
    ''' selection of several items; bClearFirst drops what keywords held before. With scrit the
    ''' tags with a tag image show it on mouse-over.
    ''' </summary>
    Public Sub loadAssignedKeywords(ByVal contentKey As String, ByRef keywords As Dictionary(Of String, String),
                                    Optional ByVal scrit As searchCriteriaList = Nothing, Optional ByVal wb As WebBrowser = Nothing,
                                    Optional ByVal medType As Integer = mediaTypes.movie, Optional ByVal bMultipleSelection As Boolean = False,
                                    Optional ByVal bypassUI As Boolean = False, Optional ByVal contentID As String = "",
                                    Optional ByVal bClearFirst As Boolean = False)
        If IsNothing(keywords) Then keywords = New Dictionary(Of String, String)
        If IsNothing(contentKey) Then contentKey = ""
        If bClearFirst OrElse bMultipleSelection Then keywords.Clear()

        If Not bMultipleSelection AndAlso Not isPseudoContentKey(contentKey) Then
            normalizeKeywordKey(contentKey, medType)
            For Each tag As String In getAssignedTagsFromDB(contentKey, medType, contentID)
                If Not keywords.ContainsKey(LCase(tag)) Then keywords.Add(LCase(tag), tag)
            Next
        End If

        If Not bypassUI AndAlso Not IsNothing(wb) Then doShowAssignedKeywords(keywords, wb, contentKey, bMultipleSelection, Not IsNothing(scrit))
    End Sub

    ''' <summary>
    ''' Adds (or with bRemoveTags removes) the tags of newchecked to the tags oldchecked holds for an
    ''' item and writes the result as the item's keyword row. bReplace makes newchecked the whole
    ''' list (clearing, deleting, flagging). bFormatTags cleans the new tags and keys them by their
    ''' lower-case form; bNewTags marks tags the user just added, which then go to the recent tags
    ''' when bAddToRecent is set and to the tag suggestions. bMultipleSelection marks the list of a
    ''' selection of several items; bypassUI writes without showing the list in wb; bDisplayOnly
    ''' only shows oldchecked. The search page ("EZFPUTIL") and the multiple selection
    ''' ("EZFPMULTI") keep their list in memory only. clipid and playlistid belong to clips, and
    ''' doMediaArt refreshes the media art of the video. Returns the keytags of the item.
    ''' </summary>
    Public Function addToAssignedKeywords(ByRef oldchecked As Dictionary(Of String, String), ByVal contentKey As String, ByVal medType As Integer,
                                          Optional ByVal bReplace As Boolean = False, Optional ByVal newchecked As Dictionary(Of String, String) = Nothing,
                                          Optional ByVal wb As WebBrowser = Nothing, Optional ByVal bFormatTags As Boolean = True,
                                          Optional ByVal bMultipleSelection As Boolean = False, Optional ByVal bNewTags As Boolean = True,
                                          Optional ByVal bypassUI As Boolean = False, Optional ByVal bDisplayOnly As Boolean = False,
                                          Optional ByVal bAddToRecent As Boolean = True, Optional ByVal bRemoveTags As Boolean = False,
                                          Optional ByVal clipid As Integer = -1, Optional ByVal playlistid As Integer = -1,
                                          Optional ByVal doMediaArt As Boolean = False) As String
        If IsNothing(oldchecked) Then oldchecked = New Dictionary(Of String, String)
        If IsNothing(contentKey) Then contentKey = ""
        Dim added As New List(Of String)

        If Not bDisplayOnly Then
            ' The result is built aside first: oldchecked and newchecked are often the same object.
            Dim result As New Dictionary(Of String, String)
            If Not bReplace Then
                For Each kvp As KeyValuePair(Of String, String) In oldchecked
                    If Not result.ContainsKey(kvp.Key) Then result.Add(kvp.Key, kvp.Value)
                Next
            End If
            If Not IsNothing(newchecked) Then
                For Each kvp As KeyValuePair(Of String, String) In newchecked.ToList
                    Dim value As String = If(kvp.Value, "")
                    Dim key As String = If(kvp.Key, "")
                    If bFormatTags Then
                        value = formatTag(value, False)
                        key = LCase(value)
                    End If
                    If bRemoveTags AndAlso Not bReplace Then
                        If result.ContainsKey(key) Then result.Remove(key)
                        If result.ContainsKey(LCase(value)) Then result.Remove(LCase(value))
                    ElseIf value.Length > 0 AndAlso Not result.ContainsKey(key) Then
                        result.Add(key, value)
                        added.Add(value)
                    End If
                Next
            End If
            oldchecked.Clear()
            For Each kvp As KeyValuePair(Of String, String) In result
                oldchecked.Add(kvp.Key, kvp.Value)
            Next

            If Not isPseudoContentKey(contentKey) Then
                Dim key As String = contentKey
                normalizeKeywordKey(key, medType)
                Dim toWrite As New Dictionary(Of String, String)
                For Each kvp As KeyValuePair(Of String, String) In oldchecked
                    If kvp.Value.Length > 0 Then toWrite.Add(kvp.Key, kvp.Value)
                Next
                ' A tag group without tags keeps its row (one empty entry), so the group stays listed.
                If toWrite.Count = 0 AndAlso (medType = mediaTypes.moviepreset OrElse medType = mediaTypes.picturepreset) Then toWrite.Add("", "")
                updateKeywordContent(key, toWrite, medType, If(medType = mediaTypes.clips, clipid, -1), True, "", clipid, False)
                If doMediaArt AndAlso frmMediaInfo.Visible AndAlso g_mediaArtContentID > -1 Then frmMediaInfo.doInitMediaArtPage(g_mediaArtContentID, False)
            End If

            If bNewTags AndAlso Not bRemoveTags AndAlso added.Count > 0 Then
                addTagsToAutoCompleteList(added, medType)
                If bAddToRecent Then addTagsToRecent(added)
            End If
        End If

        If Not bypassUI AndAlso Not IsNothing(wb) Then doShowAssignedKeywords(oldchecked, wb, contentKey, bMultipleSelection, True)

        Dim keytags As New StringBuilder
        For Each value As String In oldchecked.Values
            If value.Length = 0 Then Continue For
            If keytags.Length > 0 Then keytags.Append(" ")
            keytags.Append("""" & value & """")
        Next
        Return keytags.ToString
    End Function

    ''' <summary>Removes the i-th tag (keys sorted as the page lists them) of an item and writes the rest.</summary>
    Public Sub deleteAssignedKeywords(ByRef keywords As Dictionary(Of String, String), ByVal contentKey As String, ByVal medType As Integer, ByVal i As Integer,
                                      Optional ByVal wb As WebBrowser = Nothing, Optional ByVal clipid As Integer = -1, Optional ByVal playlistid As Integer = -1)
        If IsNothing(keywords) Then Exit Sub
        Dim lstKeywords As List(Of String) = keywords.Keys.ToList
        lstKeywords.Sort()
        If i < 0 OrElse i >= lstKeywords.Count Then Exit Sub
        keywords.Remove(lstKeywords(i))
        addToAssignedKeywords(keywords, contentKey, medType, True, keywords, wb, False, contentKey = "EZFPMULTI", False, False, False, False, False, clipid, playlistid, False)
    End Sub

    ''' <summary>Tag and category of the idx-th assigned tag (keys sorted as the page lists them).</summary>
    Public Sub getTagAndCategoryFromAssignedTagsByIdx(ByVal idx As Integer, ByVal keywords As Dictionary(Of String, String), ByRef tag As String, ByRef category As String)
        tag = ""
        category = ""
        If IsNothing(keywords) Then Exit Sub
        Dim lstKeywords As List(Of String) = keywords.Keys.ToList
        lstKeywords.Sort()
        If idx < 0 OrElse idx >= lstKeywords.Count Then Exit Sub
        tag = keywords(lstKeywords(idx))
        category = getTagCategoryFromTag(tag)
        If category.Length = 0 Then category = EZFP_UNCATEGORIZED_TAGS
    End Sub

    Private Sub addTagsToAutoCompleteList(ByVal tags As List(Of String), ByVal medType As Integer)
        Try
            Dim isImage As Boolean = (medType = mediaTypes.picture OrElse medType = mediaTypes.imagefolder OrElse medType = mediaTypes.category OrElse medType = mediaTypes.multifolder OrElse medType = mediaTypes.picturepreset)
            Dim lst As AutoCompleteStringCollection = If(isImage, ezfpImageTagsAutoCompleteList, ezfpVideoTagsAutoCompleteList)
            For Each t As String In tags
                If Not lst.Contains(t) Then lst.Add(t)
            Next
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Recent and uncategorized tags"

    ''' <summary>Puts tags at the top of the recent tags; only the newest 20 are kept.</summary>
    Private Sub addTagsToRecent(ByVal tags As List(Of String))
        Try
            For Each t As String In tags
                ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1} AND value1 = {2}", "SEARCHTAGINFO", EZFP_RECENT_TAGS, t)
                ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, {3})", getNextSearchCriteriaId(), "SEARCHTAGINFO", EZFP_RECENT_TAGS, t)
            Next
            Dim ids As List(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM searchcriteria WHERE movie = {0} AND category = {1} ORDER BY ID DESC", "SEARCHTAGINFO", EZFP_RECENT_TAGS).ToList
            For i As Integer = EZFP_MAX_RECENT_TAGS To ids.Count - 1
                ExecSQL("DELETE searchcriteria WHERE ID = {0}", ids(i))
            Next
            If getTagCategoryIdxByName(EZFP_RECENT_TAGS) > -1 Then
                doGlobalRebuildRecentTagUIList()
            Else
                frmMain.g_TagMenuStrip.recentTagsChanged = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Removes tag from the recent tags, or all of them when tag is blank.</summary>
    Public Sub doClearRecentlyUsedTags(ByVal tag As String)
        Try
            If IsNothing(tag) OrElse tag.Trim.Length = 0 Then
                ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1}", "SEARCHTAGINFO", EZFP_RECENT_TAGS)
            Else
                ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1} AND value1 = {2}", "SEARCHTAGINFO", EZFP_RECENT_TAGS, tag.Trim)
            End If
            frmMain.g_TagMenuStrip.recentTagsChanged = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>True when the uncategorized tags are a tag category of the videos or of the images.</summary>
    Public Function isUncategorizedTagsAssigned() As Boolean
        Return getConfigValueByParam("searchtagsettings:M:" & EZFP_UNCATEGORIZED_TAGS) = "X" OrElse getConfigValueByParam("searchtagsettings:P:" & EZFP_UNCATEGORIZED_TAGS) = "X"
    End Function

    ''' <summary>
    ''' Rebuilds uncategorizedTags from the tags of every keyword row that are in no tag category,
    ''' and saves it to the cache. showWaitCursor shows the wait cursor and a status line;
    ''' updateSearchCriteria also refreshes the uncategorized category of searchCrit.
    ''' </summary>
    Public Sub loadUncategorizedTags(Optional ByVal showWaitCursor As Boolean = False, Optional ByVal updateSearchCriteria As Boolean = False)
        Try
            If showWaitCursor Then
                showCursor(1)
                frmMain.displayStatus("Loading uncategorized tags...", False, -1, False)
            End If
            Dim categorized As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each v As String In db.ExecuteStoreQuery(Of String)("SELECT value1 FROM searchcriteria WHERE movie = {0} AND category <> {1} AND category <> {2}", "SEARCHTAGINFO", EZFP_RECENT_TAGS, EZFP_UNCATEGORIZED_TAGS).ToList
                If Not IsNothing(v) Then categorized.Add(v.Trim)
            Next
            Dim tags As New Dictionary(Of String, String)
            Dim types As String = String.Join(",", New Integer() {mediaTypes.movie, mediaTypes.picture, mediaTypes.videofolder, mediaTypes.videocategory, mediaTypes.videomultifolder, mediaTypes.imagefolder, mediaTypes.category, mediaTypes.multifolder, mediaTypes.clips})
            For Each keytags As String In db.ExecuteStoreQuery(Of String)("SELECT keytags FROM keyword WHERE type IN (" & types & ")").ToList
                For Each t As String In getTagsFromKeytags(keytags)
                    Dim key As String = t.ToLower(Globalization.CultureInfo.InvariantCulture)
                    If Not categorized.Contains(t) AndAlso Not tags.ContainsKey(key) Then tags.Add(key, t)
                Next
            Next
            uncategorizedTags = tags
            doSetUncategorizedTagsCache()
            If updateSearchCriteria Then doRefreshUncategorizedCategory()
        Catch ex As Exception
        End Try
        If showWaitCursor Then
            frmMain.displayStatus("", False, -1, False)
            showCursor(0)
        End If
    End Sub

    ''' <summary>Puts the uncategorized tags into their collection of searchCrit (when it is there).</summary>
    Private Sub doRefreshUncategorizedCategory()
        Dim idx As Integer = getTagCategoryIdxByName(EZFP_UNCATEGORIZED_TAGS)
        If idx = -1 Then Exit Sub
        Dim col As New Collection
        col.Add(CStr(searchCrit(idx).Item(1)), EZFP_UNCATEGORIZED_TAGS)
        Dim values As List(Of String) = uncategorizedTags.Values.ToList
        values.Sort(StringComparer.OrdinalIgnoreCase)
        For Each v As String In values
            If Not IsNothing(v) AndAlso v.Trim.Length > 0 AndAlso Not col.Contains(v) Then col.Add(v, v)
        Next
        searchCrit(idx) = col
    End Sub

    ''' <summary>
    ''' Adds tag to the uncategorized tags when it is in no tag category (with remove, takes it out).
    ''' moreToCome defers saving the cache and refreshing the category to the last tag of a batch.
    ''' </summary>
    Public Sub updateUncategorizedTags(ByVal tag As String, Optional ByVal moreToCome As Boolean = False, Optional ByVal remove As Boolean = False)
        Try
            If Not IsNothing(tag) AndAlso tag.Trim.Length > 0 Then
                Dim key As String = tag.Trim.ToLower(Globalization.CultureInfo.InvariantCulture)
                If remove Then
                    If uncategorizedTags.ContainsKey(key) Then uncategorizedTags.Remove(key)
                ElseIf Not uncategorizedTags.ContainsKey(key) AndAlso getCategoriesOfTag(tag).Count = 0 Then
                    uncategorizedTags.Add(key, tag.Trim)
                End If
            End If
            If Not moreToCome Then
                doSetUncategorizedTagsCache()
                doRefreshUncategorizedCategory()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Collects into pending the imported tags that are in no category (when uncategorized tags are kept).</summary>
    Public Sub doAddImportTagsToUncategorized(ByVal add2Uncat As Boolean, ByRef pending As Dictionary(Of String, String), ByVal importTags As Dictionary(Of String, String))
        If Not add2Uncat OrElse IsNothing(importTags) Then Exit Sub
        If IsNothing(pending) Then pending = New Dictionary(Of String, String)
        For Each t As String In importTags.Values
            Dim key As String = t.ToLower(Globalization.CultureInfo.InvariantCulture)
            If Not pending.ContainsKey(key) AndAlso Not uncategorizedTags.ContainsKey(key) AndAlso getCategoriesOfTag(t).Count = 0 Then pending.Add(key, t)
        Next
    End Sub

    ''' <summary>Adds the tags collected during an import to the uncategorized tags, once.</summary>
    Public Sub doUpdateUncategorizedTagsAfterImport(ByVal add2Uncat As Boolean, ByRef pending As Dictionary(Of String, String))
        If Not add2Uncat OrElse IsNothing(pending) OrElse pending.Count = 0 Then Exit Sub
        Dim i As Integer = 0
        For Each t As String In pending.Values
            i += 1
            updateUncategorizedTags(t, i < pending.Count, False)
        Next
        pending.Clear()
    End Sub

#End Region

#Region "Tag pages"

    ''' <summary>Styles shared by the assigned tag lists and the tag category pages.</summary>
    Private Function getTagPageStyles() As String
        Dim sb As New StringBuilder
        sb.Append("<style type='text/css'>")
        sb.Append(" body { margin:4px; font-family:Arial, Tahoma, sans-serif; font-size:12px; background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & "; }")
        sb.Append(" .ezfp-tagbtn, .ezfp-tagcat-value { display:inline-block; margin:2px; padding:2px 6px; border-radius:3px; cursor:pointer; background-color:#" & g_programColors.cPageHdrBackcolor & "; color:#" & g_programColors.cPageHdrForecolor & "; }")
        sb.Append(" .ezfp-tagbtn:hover, .ezfp-tagcat-value:hover { background-color:#" & g_programColors.cPageHighlight & "; color:#" & g_programColors.cPageHighlightForecolor & "; }")
        sb.Append(" .ezfp-tagbtn .glyphicon { font-size:10px; margin-left:5px; opacity:0.7; cursor:pointer; }")
        sb.Append(" .ezfp-tag-exact { font-weight:bold; } .ezfp-tag-exclude { text-decoration:line-through; }")
        sb.Append(" .ezfp-tagcat-hasimage { border-bottom:1px dotted; }")
        sb.Append(" .ezfp-tagcat { margin:2px 2px 10px 2px; } .ezfp-tagcat-hdr { font-weight:bold; margin-bottom:3px; }")
        sb.Append(" .ezfp-tagcat-hdr .glyphicon { margin-left:6px; cursor:pointer; font-size:11px; }")
        sb.Append(" .ezfp-tagcat-filter { width:90px; margin-left:8px; font-size:11px; }")
        sb.Append(" .ezfp-tag-note, .ezfp-tagcat-empty { font-style:italic; opacity:0.7; margin:2px; }")
        sb.Append("</style>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Puts html into the element elementId of the page shown in wb. When the page is not loaded yet
    ''' (or is another page) it is written to the temp folder as fileName and loaded. True when the
    ''' element was updated in place.
    ''' </summary>
    Private Function doWriteTagWebPage(ByVal wb As WebBrowser, ByVal fileName As String, ByVal elementId As String, ByVal html As String) As Boolean
        Try
            If Not IsNothing(wb.Document) AndAlso Not IsNothing(wb.Document.GetElementById(elementId)) Then
                updateInnerHTML(wb, elementId, html)
                Return True
            End If
            Dim sb As New StringBuilder
            sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", False, addBootstrap:=True))
            sb.Append(getTagPageStyles())
            sb.Append("</head><body><div id='" & elementId & "'>")
            sb.Append(html)
            sb.Append("</div></body></html>")
            QuickWriteFile(LocalAppDataTempFolder & "\" & fileName, sb.ToString, False, False)
            wb.Navigate(LocalAppDataTempFolder & "\" & fileName)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Function htmlText(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(If(s, "")).Replace("'", "&#39;")
    End Function

    ''' <summary>
    ''' Shows the tags of an item as buttons in wb (element assignedkeywords), in the order of the
    ''' sorted keys, which is the index the page passes back (doDeleteTag, flagKeyword,
    ''' doEditTagInfoWrapper). On the search page each tag can be flagged include / whole tag only /
    ''' exclude; elsewhere a click searches the library for the tag.
    ''' </summary>
    Private Sub doShowAssignedKeywords(ByVal keywords As Dictionary(Of String, String), ByVal wb As WebBrowser, ByVal contentKey As String, ByVal bMultiple As Boolean, ByVal withImages As Boolean)
        Try
            Dim isSearchPage As Boolean = (contentKey = "EZFPUTIL")
            Dim isTagGroup As Boolean = contentKey.StartsWith(EZFP_VIDEO_TAG_GROUP) OrElse contentKey.StartsWith(EZFP_IMAGE_TAG_GROUP)
            Dim lstKeywords As List(Of String) = keywords.Keys.ToList
            lstKeywords.Sort()
            Dim sb As New StringBuilder
            If bMultiple AndAlso lstKeywords.Count > 0 Then sb.Append("<div class='ezfp-tag-note'>Tags added to the selected items</div>")
            For i As Integer = 0 To lstKeywords.Count - 1
                Dim value As String = keywords(lstKeywords(i))
                If value.Length = 0 Then Continue For
                Dim shown As String = value.Replace(EZFP_EXACT_TAG, "").Replace(EZFP_EXCLUDE_TAG, "")
                Dim imgAttr As String = ""
                If withImages Then
                    Dim tt As String = "", ia As String = "", st As String = "", ci As Integer = -1, ip As String = ""
                    If hasCustomTagImage(shown, tt, ia, st, True, ci, ip, True, False, False) Then imgAttr = tt & " style='" & st & "'"
                End If
                If isSearchPage Then
                    ' Clicking the flag moves on: include (2 makes it whole tag only), whole tag only
                    ' (3 makes it exclude), exclude (4 makes it include again).
                    Dim cls As String = "", flag As Integer = 2, title As String = "include (click: whole tag only)"
                    If value.Contains(EZFP_EXCLUDE_TAG) Then
                        cls = " ezfp-tag-exclude" : flag = 4 : title = "exclude (click: include)"
                    ElseIf value.Contains(EZFP_EXACT_TAG) Then
                        cls = " ezfp-tag-exact" : flag = 3 : title = "whole tag only (click: exclude)"
                    End If
                    sb.Append("<span class='ezfp-tagbtn" & cls & "'><span" & imgAttr & " title='" & title & "' onclick='window.external.flagKeyword(" & flag & ", " & i & ");'>" & htmlText(shown) & "</span>")
                Else
                    sb.Append("<span class='ezfp-tagbtn'><span" & imgAttr & If(isTagGroup, "", " title='search: " & htmlText(shown) & "' onclick='window.external.flagKeyword(1, " & i & ");'") & ">" & htmlText(shown) & "</span>")
                    sb.Append("<span class='glyphicon glyphicon-pencil' title='tag info' onclick='window.external.doEditTagInfoWrapper(" & i & ");'></span>")
                End If
                sb.Append("<span class='glyphicon glyphicon-remove' title='remove tag' onclick='window.external.doDeleteTag(" & i & ");'></span></span>")
            Next
            If lstKeywords.Count > 0 Then sb.Append("<span class='ezfp-tagbtn' title='remove all tags' onclick='window.external.doClearKeywords();'><span class='glyphicon glyphicon-trash'></span></span>")
            Dim frm As Form = wb.FindForm
            doWriteTagWebPage(wb, "assignedtags_" & If(IsNothing(frm), wb.Name, frm.Name) & ".htm", "assignedkeywords", sb.ToString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Re-shows the tag lists of the open media info and search dialogs (after a colour change).</summary>
    Public Sub setupAssignedTags(Optional ByVal forceRebuild As Boolean = False)
        Try
            If frmMediaInfo.Visible Then
                If forceRebuild Then frmMediaInfo.wbMediaInfo.Navigate("about:blank")
                addToAssignedKeywords(If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords), frmMediaInfo.currentContentInfo, If(mediaType = mediaTypes.movies, mediaTypes.movie, mediaTypes.picture), False, Nothing, frmMediaInfo.wbMediaInfo, False, frmMediaInfo.currentContentInfo = "", False, False, True, False, False)
                If forceRebuild Then frmMediaInfo.wbTagCategories.Navigate("about:blank")
                doShowMediaTagCategories(frmMediaInfo.wbTagCategories)
            End If
            If VideoSearch.Visible Then
                Dim keywords As Dictionary(Of String, String) = g_movieSearchKeywords
                Dim key As String = "EZFPUTIL"
                Select Case VideoSearch.ivw
                    Case itemViewerForms.PICCONTENTSEARCH
                        keywords = g_pictureSearchKeywords
                    Case itemViewerForms.VIDCONTENTTAGPRESET
                        keywords = g_moviePresetKeywords
                        key = VideoSearch.appendPreset & Trim(VideoSearch.currentContentTagPreset)
                    Case itemViewerForms.PICCONTENTTAGPRESET
                        keywords = g_picturePresetKeywords
                        key = VideoSearch.appendPreset & Trim(VideoSearch.currentContentTagPreset)
                End Select
                If forceRebuild Then VideoSearch.wbMediaInfo.Navigate("about:blank")
                addToAssignedKeywords(keywords, key, mediaTypes.movie, False, Nothing, VideoSearch.wbMediaInfo, False, False, False, False, True, False, False)
                If forceRebuild Then VideoSearch.wbTagCategories.Navigate("about:blank")
                doShowMediaTagCategories(VideoSearch.wbTagCategories)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Tag image file names of a category folder by tag (without extension). The listing is kept
    ''' until the folder's time stamp changes (an image added, removed or renamed).
    ''' </summary>
    Private Function getTagImageFileList(ByVal category As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Try
            Dim folder As String = LocalAppTagImageFolder & "\" & category.Replace("<", "").Replace(">", "")
            If Not Directory.Exists(folder) Then Return result
            Dim stamp As Date = Directory.GetLastWriteTimeUtc(folder)
            SyncLock tagImageFolderCache
                If tagImageFolderCache.ContainsKey(folder) AndAlso tagImageFolderCache(folder).Key = stamp Then Return tagImageFolderCache(folder).Value
            End SyncLock
            For Each f As String In Directory.GetFiles(folder)
                Select Case LCase(Path.GetExtension(f))
                    Case ".jpg", ".jpeg", ".png", ".gif", ".bmp"
                        If Not result.ContainsKey(Path.GetFileNameWithoutExtension(f)) Then result.Add(Path.GetFileNameWithoutExtension(f), Path.GetFileName(f))
                End Select
            Next
            SyncLock tagImageFolderCache
                tagImageFolderCache(folder) = New KeyValuePair(Of Date, Dictionary(Of String, String))(stamp, result)
            End SyncLock
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>True when tag matches a filter: "abc*" starts with, "*abc" ends with, else contains (no case).</summary>
    Private Function tagMatchesFilter(ByVal tag As String, ByVal filter As String) As Boolean
        If IsNothing(filter) OrElse filter.Trim.Length = 0 Then Return True
        Dim f As String = LCase(filter.Trim)
        Dim t As String = LCase(tag)
        If f.EndsWith("*") OrElse f.EndsWith("%") Then Return t.StartsWith(f.Replace("*", "").Replace("%", ""))
        If f.StartsWith("*") OrElse f.StartsWith("%") Then Return t.EndsWith(f.Replace("*", "").Replace("%", ""))
        Return t.Contains(f)
    End Function

    ''' <summary>Media count of tag found by the background count of the tag pages, 0 when not counted yet.</summary>
    Private Function getCachedTagCount(ByVal tag As String, ByVal mt As String) As Integer
        Try
            For Each p As ezfpTagCntParams In If(mt = "P", g_imgTagCount, g_vidTagCount).Values.ToList
                If p.processed AndAlso String.Equals(p.tag, tag, StringComparison.OrdinalIgnoreCase) AndAlso Not IsNothing(p.count) AndAlso p.count.Trim.Length > 0 Then
                    Return CInt(Split(p.count, " ")(0).Replace(",", "").Replace(".", ""))
                End If
            Next
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>The tag buttons of category catIdx for a tag category page.</summary>
    Private Function getTagCategoryValuesHTML(ByVal catIdx As Integer, ByVal filter As String, ByVal sortByCounts As Boolean, ByVal mt As String) As String
        Dim sb As New StringBuilder
        Dim category As String = getSearchCritCategory(catIdx)
        If category.Length = 0 Then Return ""
        Dim images As Dictionary(Of String, String) = getTagImageFileList(category)
        Dim items As New List(Of KeyValuePair(Of Integer, String))
        For i As Integer = 2 To searchCrit(catIdx).Count
            Dim t As String = CStr(searchCrit(catIdx)(i))
            If tagMatchesFilter(t, filter) Then items.Add(New KeyValuePair(Of Integer, String)(i, t))
        Next
        If sortByCounts Then items = items.OrderByDescending(Function(kv) getCachedTagCount(kv.Value, mt)).ToList
        For Each kv As KeyValuePair(Of Integer, String) In items
            Dim attrs As String = ""
            If enableTagImages AndAlso images.ContainsKey(kv.Value) Then
                Dim imgPath As String = LocalAppTagImageFolder & "\" & category.Replace("<", "").Replace(">", "") & "\" & images(kv.Value)
                attrs = " onmouseover='window.external.doShowTagImage(" & catIdx & ", " & kv.Key & ", """ & EscapeHTML(imgPath).Replace("'", "&#39;") & """);' onmouseout='window.external.doHideTagImage();'"
            End If
            sb.Append("<span class='ezfp-tagcat-value" & If(attrs.Length > 0, " ezfp-tagcat-hasimage", "") & "'" & attrs &
                      " onclick='window.external.doAddTagToMedia(" & catIdx & ", " & kv.Key & ");'" &
                      " oncontextmenu='window.external.doEditTagFromCategoriesWrapper(" & catIdx & ", " & kv.Key & "); return false;'>" & htmlText(kv.Value) & "</span>")
        Next
        If items.Count = 0 Then sb.Append("<span class='ezfp-tagcat-empty'>" & If(IsNothing(filter) OrElse filter.Trim.Length = 0, "no tags", "no match") & "</span>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Shows the tag categories of the media type shown (videos or images) in wb (the tag category
    ''' pages of frmMediaInfo and VideoSearch): clicking a tag adds it, right-click edits it, and each
    ''' category can be filtered, extended or hidden.
    ''' </summary>
    Public Sub doShowMediaTagCategories(ByVal wb As WebBrowser)
        Try
            If IsNothing(wb) Then Exit Sub
            If IsNothing(searchCrit) Then updateTagInformation(False)
            If IsNothing(searchCrit) Then Exit Sub
            Dim mt As String = If(mediaType = mediaTypes.movies, "M", "P")
            Dim sb As New StringBuilder
            sb.Append("<div class='ezfp-tagcat-hdr'>Tag categories<span class='glyphicon glyphicon-cog' title='configure tags' onclick='window.external.configureTags();'></span></div>")
            For i As Integer = 0 To searchCrit.Count - 1
                Dim assignment As String = ""
                Dim category As String = getSearchCritCategory(i, assignment)
                If Not isAssignedToMediaType(assignment, mediaType) Then Continue For
                sb.Append("<div class='ezfp-tagcat' id='tagcat_" & i & "'><div class='ezfp-tagcat-hdr'>")
                sb.Append("<span class='ezfp-tagcat-name'>" & htmlText(category.Replace("<", "").Replace(">", "")) & "</span>")
                If category = EZFP_RECENT_TAGS Then
                    sb.Append("<span class='glyphicon glyphicon-trash' title='clear recently used tags' onclick='window.external.doClearRecentTags();'></span>")
                ElseIf category <> EZFP_UNCATEGORIZED_TAGS Then
                    sb.Append("<span class='glyphicon glyphicon-plus' title='add tag' onclick='window.external.doAddNewTagValue(" & i & ");'></span>")
                End If
                If isTagCategoryCast(category) Then sb.Append("<span class='glyphicon glyphicon-download-alt' title='download cast images' onclick='window.external.doDownloadCastImagesWrapper(" & i & ");'></span>")
                If category <> EZFP_RECENT_TAGS Then sb.Append("<span class='glyphicon glyphicon-eye-close' title='hide category' onclick='window.external.doHideTagCategory(" & i & ");'></span>")
                sb.Append("<input type='text' class='ezfp-tagcat-filter' placeholder='filter' onkeyup='window.external.doFilterTagCategory(this.value, " & i & ");' onfocus='window.external.doToggleKeyboardNav(0);' onblur='window.external.doToggleKeyboardNav(1);' />")
                sb.Append("</div><div class='ezfp-tagcat-values' id='tagcat_" & i & "_values'>")
                sb.Append(getTagCategoryValuesHTML(i, "", False, mt))
                sb.Append("</div></div>")
            Next
            Dim frm As Form = wb.FindForm
            If doWriteTagWebPage(wb, "tagcategories_" & If(IsNothing(frm), wb.Name, frm.Name) & ".htm", "container", sb.ToString) Then
                ' The page the search dialog shows is kept with the categories in the tag cache.
                If wb Is VideoSearch.wbTagCategories Then doSetTagCategoryCollectionCache()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tag buttons of category catIdx in the tag category pages, keeping the tags that
    ''' match filter. mt is the media type shown ("M" videos, "P" images): a category not shown for
    ''' it is left alone. webbrowserKey 1 updates frmMediaInfo's page, 2 (tagSearchType) the search
    ''' dialog's, any other both. sortByCounts lists the most used tags first.
    ''' </summary>
    Public Sub buildTagCategoryContent(ByVal filter As String, ByVal catIdx As Integer, ByVal mt As String, ByVal webbrowserKey As Integer, Optional ByVal sortByCounts As Boolean = False)
        Try
            If IsNothing(searchCrit) OrElse catIdx < 0 OrElse catIdx >= searchCrit.Count Then Exit Sub
            Dim assignment As String = ""
            getSearchCritCategory(catIdx, assignment)
            If Not isAssignedToMediaType(assignment, If(mt = "P", 1, 0)) Then Exit Sub
            Dim html As String = getTagCategoryValuesHTML(catIdx, filter, sortByCounts, mt)
            If webbrowserKey <> tagSearchType.search_tags_by_value_like Then updateInnerHTML(frmMediaInfo.wbTagCategories, "tagcat_" & catIdx & "_values", html)
            If webbrowserKey <> 1 Then updateInnerHTML(VideoSearch.wbTagCategories, "tagcat_" & catIdx & "_values", html)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tag trees of the side panels (wbTagsVids, wbTagsPics): one lazy node per category
    ''' of the media type ("tg_" index), its tags loaded by frmMain.doTagNodeLoadJSONData. forceCSS
    ''' rewrites the tree styles first (colour change); showStatus shows a status line meanwhile.
    ''' </summary>
    Public Sub loadContentTagInfo(Optional ByVal forceCSS As Boolean = False, Optional ByVal showStatus As Boolean = True)
        Try
            If IsNothing(searchCrit) Then Exit Sub
            If showStatus Then frmMain.displayStatus("Loading tags...", False, -1, False)
            frmMain.doCreateEZFPFancyTreeCustomCSS(forceCSS, False)
            For mtype As Integer = 0 To 1
                Dim nodes As New StringBuilder
                For i As Integer = 0 To searchCrit.Count - 1
                    Dim assignment As String = ""
                    Dim category As String = getSearchCritCategory(i, assignment)
                    If Not isAssignedToMediaType(assignment, mtype) Then Continue For
                    If nodes.Length > 0 Then nodes.Append(",")
                    nodes.Append("{""key"": ""tg_" & i & """, ""title"": """ & category.Replace("<", "").Replace(">", "").Replace("\", "\\").Replace("""", "\""") & """, ""folder"": true, ""lazy"": true, ""hideCheckbox"": true, ""extraClasses"": ""ezfpcustomtagcategory""}")
                Next
                Dim sb As New StringBuilder
                sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, False, "", True, "window", addBootstrap:=True))
                sb.Append("<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.css' rel='stylesheet' type='text/css'/>")
                sb.Append("<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css' rel='stylesheet' type='text/css'/>")
                sb.Append("<script type='text/javascript' src='../plugins/fancytree/jquery.fancytree-all.js'></script>")
                sb.Append("<script type='text/javascript'>")
                sb.Append(" var ezfp_bypassselectionevent = false; var ezfp_forceexpand = false; ")
                sb.Append(" $(document).ready(function () { ")
                sb.Append("  $('#tree').fancytree({checkbox: true, selectMode: 2, source: [" & nodes.ToString & "] ")
                sb.Append("   , lazyLoad: function(event, data){ window.external.doTagNodeLoadJSONData(data.node.key); data.result = {url: data.node.key + '.json?' + new Date().getTime()}; } ")
                sb.Append("   , loadChildren: function(event, data){ if (ezfp_forceexpand == true){ data.node.setExpanded(); } ezfp_forceexpand = false; } ")
                sb.Append("   , select: function(event, data){ if (!ezfp_bypassselectionevent){ var p = data.node.parent; window.external.doTagCheckEvent(data.node.title, data.node.selected, 'select', (p != null && p.title != null) ? p.title : '', data.node.key); } } ")
                sb.Append("  }).on('mouseenter', 'span.fancytree-node', function(){ var node = $.ui.fancytree.getNode(this); if (node != null && node.extraClasses.indexOf('ezfpshowpics') > -1){ window.external.doShowTreeTagThumbnail(node.key, node.extraClasses); } ")
                sb.Append("  }).on('mouseleave', 'span.fancytree-node', function(){ window.external.doHideTagImage(); }); ")
                sb.Append("  setTreeDimensions(); ")
                sb.Append(" }); ")
                sb.Append(" function doUpdateNodeDataByKey(nkey){ var node = $('#tree').fancytree('getTree').getNodeByKey(nkey); if (node != null){ ezfp_forceexpand = node.isLoaded(); node.load(true); } } ")
                sb.Append(" function doSelectNodeByKey(nkey){ var node = $('#tree').fancytree('getTree').getNodeByKey(nkey); if (node != null){ ezfp_bypassselectionevent = true; node.setSelected(true); ezfp_bypassselectionevent = false; } } ")
                sb.Append(" function expandcollapseAllNodes(expand){ $('#tree').fancytree('getRootNode').visit(function(node){ node.setExpanded(expand); }); } ")
                sb.Append(" function setTreeDimensions(){ $('ul.fancytree-container').height($(window).height() - 8); $('ul.fancytree-container').width($(window).width() - 8); } ")
                sb.Append(" $(window).resize(function(){ setTreeDimensions(); ")
                If frmSettings.chkSmoothScrolling.Checked Then sb.Append(" $('ul.fancytree-container').getNiceScroll().resize(); ")
                sb.Append(" }); ")
                sb.Append(" function updateNiceScrollCSS(backColor, borderColor, cursorColor){ $('.nicescroll-rails').each(function(){ $(this).css('background-color', backColor); $(this).children(':first').css({'border-color': borderColor, 'border-width': '1px', 'border-style': 'solid', 'background-color': cursorColor}); }); } ")
                sb.Append(" function loadStyleSheet(src){ if (document.createStyleSheet) document.createStyleSheet(src); else { var s = document.createElement('link'); s.href = src; s.rel = 'stylesheet'; s.type = 'text/css'; document.getElementsByTagName('head')[0].appendChild(s); } } ")
                sb.Append("</script>")
                sb.Append("<style> html, body { width:100%; height:100%; overflow:hidden; padding:0; margin:0; }</style>")
                sb.Append("</head><body class='default' style='background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & ";'><div id='tree'></div></body></html>")
                Dim fileName As String = If(mtype = 0, "tagsvids.htm", "tagspics.htm")
                QuickWriteFile(LocalAppDataTempFolder & "\" & fileName, sb.ToString, False, False)
                If mtype = 0 Then
                    frmMain.wbTagsVids.Navigate(LocalAppDataTempFolder & "\" & fileName)
                Else
                    frmMain.wbTagsPics.Navigate(LocalAppDataTempFolder & "\" & fileName)
                End If
            Next
            ' The trees start with nothing checked.
            vidcheckedtags.Clear()
            piccheckedtags.Clear()
        Catch ex As Exception
        End Try
        If showStatus Then frmMain.displayStatus("", False, -1, False)
    End Sub

    ''' <summary>Unchecks every tag of the video tag tree and forgets the checked tags.</summary>
    Public Sub clearVidTagChecked(Optional ByVal bypassSelectionEvent As Boolean = True)
        vidcheckedtags.Clear()
        vidcheckedtagkeys.Clear()
        clearFolderTreeSelection(frmMain.wbTagsVids, bypassSelectionEvent)
    End Sub

    Public Sub clearPicTagChecked(Optional ByVal bypassSelectionEvent As Boolean = True)
        piccheckedtags.Clear()
        piccheckedtagkeys.Clear()
        clearFolderTreeSelection(frmMain.wbTagsPics, bypassSelectionEvent)
    End Sub

    ''' <summary>
    ''' Unchecks the tag tree of the media type shown (both with allMediaTypes, which also forgets
    ''' the tags kept for the search mode) and colours it for its mode (search or assign).
    ''' </summary>
    Public Sub doResetTagMode(Optional ByVal allMediaTypes As Boolean = False)
        Try
            If allMediaTypes OrElse mediaType = mediaTypes.movies Then
                vidcheckedtags.Clear()
                If allMediaTypes Then vidcheckedtagkeys.Clear()
                clearFolderTreeSelection(frmMain.wbTagsVids, True)
                frmMain.doToggleTagPageBackground(2)
            End If
            If allMediaTypes OrElse mediaType = mediaTypes.pictures Then
                piccheckedtags.Clear()
                If allMediaTypes Then piccheckedtagkeys.Clear()
                clearFolderTreeSelection(frmMain.wbTagsPics, True)
                frmMain.doToggleTagPageBackground(3)
            End If
            frmMain.doUpdateFolderTagSelectedDisplay(0, 2)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Tags in the media pages"

    ''' <summary>The "add tag" button of a media detail (handled by the page's span.ezfp-add-tag click).</summary>
    Public Function doCreateAddTag(ByVal attributes As String, ByVal title As String) As String
        Return "<span class='ezfp-add-tag glyphicon glyphicon-plus-sign' style='cursor:pointer; margin-left:5px;' title='" & htmlText(title) & "' " & If(attributes, "") & "></span>"
    End Function

    ''' <summary>The "edit tags" button of a media detail (span.ezfp-edit-tags opens the media info on its tags).</summary>
    Public Function doCreateEditTagsViaInfo(ByVal attributes As String, ByVal extraClass As String, ByVal title As String) As String
        Return "<span class='ezfp-edit-tags glyphicon glyphicon-pencil" & If(String.IsNullOrEmpty(extraClass), "", " " & extraClass) & "' style='cursor:pointer; margin-left:5px;' title='" & htmlText(title) & "' " & If(attributes, "") & "></span>"
    End Function

    ''' <summary>
    ''' Tag buttons of a media item for the video and picture pages and the lightbox (class
    ''' ezfp_tagpagebutton m{id}): a click searches for the tag, the small x removes it
    ''' (doDeleteMediaTag; contentType 1 marks a clip), a tag with an image shows it on mouse-over.
    ''' castOnly lists only cast, otherwise only the tags that are not cast. rawTags gets the tags
    ''' listed as keytags. spacing is the gap between the buttons. Returns the number of tags.
    ''' </summary>
    Public Function doBuildMediaTags(ByVal id As Integer, ByVal tags As Dictionary(Of String, String), ByRef outHTML As String, ByRef rawTags As String,
                                     ByVal highlight As Boolean, ByVal contentType As Integer, ByVal castOnly As Boolean, ByVal spacing As Integer,
                                     ByVal bypassDelete As Boolean, ByVal cssClass As String) As Integer
        Dim sb As New StringBuilder
        Dim raw As New StringBuilder
        Dim n As Integer = 0
        If IsNothing(tags) Then
            outHTML = ""
            rawTags = ""
            Return 0
        End If
        Dim lstKeywords As List(Of String) = tags.Keys.ToList
        lstKeywords.Sort()
        For i As Integer = 0 To lstKeywords.Count - 1
            Dim tag As String = tags(lstKeywords(i))
            If tag.Length = 0 OrElse isTagCast(tag, False, False) <> castOnly Then Continue For
            Dim catIdx As Integer = -1, tt As String = "", ia As String = "", st As String = "", ip As String = ""
            Dim hasImage As Boolean = hasCustomTagImage(tag, tt, ia, st, False, catIdx, ip, True, False, False)
            sb.Append("<span class='ezfp_tagpagebutton m" & id & If(highlight, " ezfp_tagpagebuttonhighlight", "") & If(String.IsNullOrEmpty(cssClass), "", " " & cssClass) & "' style='margin-right:" & spacing & "px;'>")
            sb.Append("<span class='ezfptagsearch" & If(hasImage, " ezfptagsearch-u' data-idx='" & catIdx, "") & "' data-tag='" & htmlText(tag) & "' title='search: " & htmlText(tag) & "'>" & htmlText(tag) & "</span>")
            If Not bypassDelete Then sb.Append("<span class='ezfp-tag-delete-small glyphicon glyphicon-remove' style='visibility:hidden;' title='remove tag' data-id='" & id & "' data-idx='" & i & "' data-clip='" & contentType & "'></span>")
            sb.Append("</span>")
            If raw.Length > 0 Then raw.Append(" ")
            raw.Append("""" & tag & """")
            n += 1
        Next
        outHTML = sb.ToString
        rawTags = raw.ToString
        Return n
    End Function

    ''' <summary>
    ''' Removes the idx-th tag (keys sorted as doBuildMediaTags lists them) from video, picture or
    ''' (isClip 1) clip id, and takes its button out of the page.
    ''' </summary>
    Public Sub doGlobalDeleteMediaTag(ByVal id As Integer, ByVal idx As Integer, ByVal isClip As Integer)
        Try
            Dim key As String = ""
            Dim medType As Integer
            If isClip = 1 Then
                medType = mediaTypes.clips
                Dim clipname As Object = getScalarBySQL("SELECT description FROM videoclips WHERE ID = {0}", id)
                If IsNothing(clipname) OrElse IsDBNull(clipname) Then Exit Sub
                key = EZFP_CONTENT_CLIP & CStr(clipname)
            Else
                medType = If(mediaType = mediaTypes.movies, mediaTypes.movie, mediaTypes.picture)
                Dim table As String = If(mediaType = mediaTypes.movies, "movies", "pictures")
                Dim fullpath As Object = getScalarBySQL("SELECT fullpath FROM " & table & " WHERE ID = {0}", id)
                Dim filename As Object = getScalarBySQL("SELECT filename FROM " & table & " WHERE ID = {0}", id)
                If IsNothing(fullpath) OrElse IsDBNull(fullpath) OrElse IsNothing(filename) OrElse IsDBNull(filename) Then Exit Sub
                key = CStr(fullpath) & CStr(filename)
            End If
            Dim keywords As New Dictionary(Of String, String)
            loadAssignedKeywords(key, keywords, Nothing, Nothing, medType, False, True, CStr(id), False)
            deleteAssignedKeywords(keywords, key, medType, idx, Nothing, If(isClip = 1, id, -1), -1)

            ' The cached tag lists of the item are read again when next shown.
            If mediaType = mediaTypes.movies Then
                For Each vp As videoProps In g_videoGridRows.Values
                    If vp.ID = id Then
                        vp.tags = "U" : vp.rawtags = "U" : vp.cast = "U" : vp.rawcast = "U"
                    End If
                Next
            ElseIf Not IsNothing(tblPictures) Then
                For Each p As pictures In tblPictures.FindAll(Function(t) t.ID = id)
                    p.tags = "U"
                Next
            End If
            ' Later buttons of the item move up one place, as in the sorted list.
            Dim script As String = "$('span.ezfp-tag-delete-small').each(function(){ if ($(this).attr('data-id') == '" & id & "' && $(this).attr('data-clip') == '" & isClip & "'){ var i = parseInt($(this).attr('data-idx')); if (i == " & idx & "){ $(this).parent().remove(); } else if (i > " & idx & "){ $(this).attr('data-idx', i - 1); $(this).data('idx', i - 1); } } });"
            If mediaType = mediaTypes.movies Then
                execJSScript(frmMain.WebBrowser1, script, False)
                execJSScript(frmMain.WebBrowser3, script, False)
            Else
                execJSScript(frmMain.WebBrowser2, script, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Searches the library of mtype (0 videos, 1 images) for tag (several tags joined with UDELIM
    ''' find media with any of them). exact matches the whole tag only.
    ''' </summary>
    Public Sub doGlobalAdvancedQuickTagSearch(ByVal tag As String, ByVal mtype As Integer, Optional ByVal exact As Boolean = True)
        Try
            If IsNothing(tag) OrElse tag.Trim.Length = 0 Then Exit Sub
            If mediaType <> mtype Then frmMain.toggleMainPanel(mtype = 0, False)
            If frmTagImage.Visible Then doGlobalHideTagImage()
            clearSearchFilters(True, True, False, False, False, False)
            Dim searchKeywords As Dictionary(Of String, String) = If(mtype = 1, g_pictureSearchKeywords, g_movieSearchKeywords)
            searchKeywords.Clear()
            For Each t As String In Split(tag, UDELIM)
                t = t.Trim
                If t.Length = 0 Then Continue For
                Dim v As String = If(exact, t & EZFP_EXACT_TAG, t)
                If Not searchKeywords.ContainsKey(LCase(v)) Then searchKeywords.Add(LCase(v), v)
            Next
            If searchKeywords.Count = 0 Then Exit Sub
            ' Several tags (the selected tiles of a tag category page) find media with any of them.
            If searchKeywords.Count > 1 Then
                If mtype = 1 Then
                    VideoSearch.rbSearchPicCriteria1.Checked = True
                Else
                    VideoSearch.rbSearchCriteria1.Checked = True
                End If
            End If
            frmMain.performMediaSearch(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Gives the tag inputs (media info, search dialog, input prompt) the tag suggestions of mtype (0 videos, 1 images).</summary>
    Public Sub doBindAutocompleteTagInputs(ByVal mtype As Integer)
        Try
            Dim lst As AutoCompleteStringCollection = If(mtype = 1, ezfpImageTagsAutoCompleteList, ezfpVideoTagsAutoCompleteList)
            frmMediaInfo.txtAddNewTag.AutoCompleteCustomSource = lst
            frmMediaInfo.txtAddNewCast.AutoCompleteCustomSource = lst
            VideoSearch.txtAddNewTag.AutoCompleteCustomSource = lst
            frmEZFPMessageBox.txtAutoComplete.AutoCompleteCustomSource = lst
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Paints a tag option button (PictureBox) of the media info and search dialogs: the icon
    ''' centred, on a lighter back colour while the mouse is over it.
    ''' </summary>
    Public Sub doPaintTagSettingsOptionButtons(ByVal e As PaintEventArgs, ByVal pic As Control, ByVal img As Image)
        Try
            Dim isOver As Boolean = pic.ClientRectangle.Contains(pic.PointToClient(Cursor.Position))
            Dim backHex As String = ColorTranslator.ToHtml(pic.BackColor).Replace("#", "")
            Using br As New SolidBrush(If(isOver AndAlso pic.BackColor.A = 255, calcHighlightBorder(backHex, Nothing, 30), pic.BackColor))
                e.Graphics.FillRectangle(br, pic.ClientRectangle)
            End Using
            If IsNothing(img) Then Exit Sub
            Dim iconsize As Integer = Math.Min(pic.ClientSize.Width, pic.ClientSize.Height) - 6
            If iconsize <= 0 Then Exit Sub
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            e.Graphics.DrawImage(img, CInt((pic.ClientSize.Width - iconsize) / 2), CInt((pic.ClientSize.Height - iconsize) / 2), iconsize, iconsize)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Tag categories"

    ''' <summary>Header code of a category: N none, M videos, P images, B both (settings searchtagsettings:M/P:category).</summary>
    Private Function getTagCategoryAssignment(ByVal category As String) As String
        Dim code As String = "N"
        If getConfigValueByParam("searchtagsettings:M:" & category) = "X" Then code = "M"
        If getConfigValueByParam("searchtagsettings:P:" & category) = "X" Then code = If(code = "M", "B", "P")
        Return code
    End Function

    ''' <summary>The collection of one category: the header, then each distinct non-blank value.</summary>
    Private Function makeTagCategoryCollection(ByVal category As String, ByVal values As IEnumerable(Of String)) As Collection
        Dim col As New Collection
        col.Add(getTagCategoryAssignment(category) & UDELIM & category, category)
        For Each v As String In values
            If IsNothing(v) OrElse v.Trim.Length = 0 Then Continue For
            ' Collection keys compare without case, so "Beach" and "beach" keep the first one.
            If Not col.Contains(v.Trim) Then col.Add(v.Trim, v.Trim)
        Next
        Return col
    End Function

    ''' <summary>
    ''' Builds searchCrit from the SEARCHTAGINFO rows of searchcriteria: the recent tags (newest
    ''' first), every category by name (values by name), then the uncategorized tags.
    ''' </summary>
    Private Sub buildSearchCriteria()
        Dim rows As List(Of searchcriteria) = db.ExecuteStoreQuery(Of searchcriteria)("SELECT * FROM searchcriteria WHERE movie = {0} ORDER BY ID", "SEARCHTAGINFO").ToList
        Dim byCategory As New Dictionary(Of String, List(Of searchcriteria))(StringComparer.OrdinalIgnoreCase)
        For Each r As searchcriteria In rows
            If IsNothing(r.category) Then Continue For
            If Not byCategory.ContainsKey(r.category) Then byCategory.Add(r.category, New List(Of searchcriteria))
            byCategory(r.category).Add(r)
        Next

        ' Recent tags have no assignment of their own in the settings; they are shown for both.
        For Each letter As String In New String() {"M", "P"}
            If db.ExecuteStoreQuery(Of Integer)("SELECT COUNT(*) FROM configsettings WHERE parameter = {0}", "searchtagsettings:" & letter & ":" & EZFP_RECENT_TAGS).FirstOrDefault = 0 Then
                setConfigValueByParam("searchtagsettings:" & letter & ":" & EZFP_RECENT_TAGS, "X", Nothing, False, False)
            End If
        Next

        Dim newCrit As New searchCriteriaList
        Dim recent As New List(Of String)
        If byCategory.ContainsKey(EZFP_RECENT_TAGS) Then recent = byCategory(EZFP_RECENT_TAGS).OrderByDescending(Function(r) r.ID).Select(Function(r) r.value1).ToList
        newCrit.Add(makeTagCategoryCollection(EZFP_RECENT_TAGS, recent))

        Dim names As List(Of String) = byCategory.Keys.Where(Function(c) c <> EZFP_RECENT_TAGS AndAlso c <> EZFP_UNCATEGORIZED_TAGS AndAlso c <> EZFP_SAVED_TAGS).ToList
        names.Sort(StringComparer.OrdinalIgnoreCase)
        For Each category As String In names
            Dim values As List(Of String) = byCategory(category).Select(Function(r) r.value1).ToList
            values.Sort(StringComparer.OrdinalIgnoreCase)
            newCrit.Add(makeTagCategoryCollection(category, values))
        Next

        newCrit.Add(makeTagCategoryCollection(EZFP_UNCATEGORIZED_TAGS, New List(Of String)))
        searchCrit = newCrit

        If isUncategorizedTagsAssigned() Then
            If uncategorizedTags.Count = 0 Then doGetUncategorizedTagsCache()
            If uncategorizedTags.Count = 0 Then loadUncategorizedTags(False, False)
            doRefreshUncategorizedCategory()
        End If
    End Sub

    ''' <summary>
    ''' Loads the tag categories (searchCrit) and everything built on them: the category list of the
    ''' settings, the tag suggestions, the tag trees and tag category pages, the tag menus. Without
    ''' forceRebuild the first call takes them from the tag cache when there is one.
    ''' </summary>
    Public Sub updateTagInformation(Optional ByVal forceRebuild As Boolean = False)
        If bUpdatingTagInformation Then Exit Sub
        bUpdatingTagInformation = True
        Try
            showCursor(1)
            g_tagcategorycast = getConfigValueByParam("tagcategorycast")
            If forceRebuild OrElse Not IsNothing(searchCrit) OrElse Not doGetTagCategoryCollectionCache() Then buildSearchCriteria()

            ' Tag suggestions of the tag inputs.
            ezfpVideoTagsAutoCompleteList.Clear()
            ezfpImageTagsAutoCompleteList.Clear()
            For i As Integer = 0 To searchCrit.Count - 1
                Dim assignment As String = ""
                Dim category As String = getSearchCritCategory(i, assignment)
                If category = EZFP_RECENT_TAGS Then Continue For
                For j As Integer = 2 To searchCrit(i).Count
                    Dim t As String = CStr(searchCrit(i)(j))
                    If isAssignedToMediaType(assignment, 0) AndAlso Not ezfpVideoTagsAutoCompleteList.Contains(t) Then ezfpVideoTagsAutoCompleteList.Add(t)
                    If isAssignedToMediaType(assignment, 1) AndAlso Not ezfpImageTagsAutoCompleteList.Contains(t) Then ezfpImageTagsAutoCompleteList.Add(t)
                Next
            Next

            ' The category list of Settings > Tag Settings (the recent tags without brackets).
            With frmSettings.lstvTagCategories
                .BeginUpdate()
                .Items.Clear()
                For i As Integer = 0 To searchCrit.Count - 1
                    Dim assignment As String = ""
                    Dim category As String = getSearchCritCategory(i, assignment)
                    frmSettings.doAddListViewTagCategory(If(category = EZFP_RECENT_TAGS, category.Replace("<", "").Replace(">", ""), category), isAssignedToMediaType(assignment, 0), isAssignedToMediaType(assignment, 1))
                Next
                .EndUpdate()
            End With

            bRebuildQuickSearchMenu = True
            If Not IsNothing(frmMain.g_TagMenuStrip) Then
                frmMain.g_TagMenuStrip.recentTagsChanged = True
                frmMain.g_TagMenuStrip.videoTagGroupsChanged = True
                frmMain.g_TagMenuStrip.imageTagGroupsChanged = True
            End If
            loadContentTagInfo(False, False)
            If frmMediaInfo.Visible Then doShowMediaTagCategories(frmMediaInfo.wbTagCategories)
            If VideoSearch.Visible Then doShowMediaTagCategories(VideoSearch.wbTagCategories)
        Catch ex As Exception
        End Try
        bUpdatingTagInformation = False
        showCursor(0)
    End Sub

    ''' <summary>
    ''' Adds tag to category (a SEARCHTAGINFO row). A category that did not exist yet is created and
    ''' shown for videos and images. Without bypassSettingsUpdate the tag information is reloaded
    ''' when the settings close; without bypassUI the value also goes into the settings list of the
    ''' category shown. False when the tag is blank, already in the category or the category is not
    ''' a real one.
    ''' </summary>
    Public Function addNewTagValueToCategory(ByVal tag As String, ByVal category As String, Optional ByVal bypassSettingsUpdate As Boolean = False, Optional ByVal bypassUI As Boolean = False) As Boolean
        Try
            tag = formatTag(tag, False)
            If IsNothing(category) Then Return False
            category = category.Trim
            If tag.Length = 0 OrElse category.Length = 0 Then Return False
            Select Case category
                Case EZFP_RECENT_TAGS, EZFP_UNCATEGORIZED_TAGS, EZFP_SAVED_TAGS, EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")
                    Return False
            End Select
            If db.ExecuteStoreQuery(Of Integer)("SELECT COUNT(*) FROM searchcriteria WHERE movie = {0} AND category = {1} AND value1 = {2}", "SEARCHTAGINFO", category, tag).FirstOrDefault > 0 Then Return False
            Dim isNewCategory As Boolean = (db.ExecuteStoreQuery(Of Integer)("SELECT COUNT(*) FROM searchcriteria WHERE movie = {0} AND category = {1}", "SEARCHTAGINFO", category).FirstOrDefault = 0)

            ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, {3})", getNextSearchCriteriaId(), "SEARCHTAGINFO", category, tag)
            If isNewCategory Then
                frmSettings.ToggleTagCategoryAssignment("M", True, category)
                frmSettings.ToggleTagCategoryAssignment("P", True, category)
            End If
            ' The loaded category list gets the value at once; the tag now has a category.
            Dim idx As Integer = getTagCategoryIdxByName(category)
            If idx > -1 AndAlso Not searchCrit(idx).Contains(tag) Then searchCrit(idx).Add(tag, tag)
            If uncategorizedTags.ContainsKey(tag.ToLower(Globalization.CultureInfo.InvariantCulture)) Then updateUncategorizedTags(tag, False, True)

            If Not bypassUI AndAlso frmSettings.Visible AndAlso Not IsNothing(frmSettings.lstMovieTagValues.Tag) AndAlso CStr(frmSettings.lstMovieTagValues.Tag) = category Then
                frmSettings.lstMovieTagValues.Items.Add(tag)
            End If
            If Not bypassSettingsUpdate Then bUpdateSearchCriteria = True
            Return True
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Removes repeated values of a category (same text, any case) and the empty placeholder rows
    ''' of categories that have values, keeping the oldest row. showMessage reports the count;
    ''' rebuild reloads the tag information afterwards.
    ''' </summary>
    Public Sub cleanseTagValueByID(Optional ByVal showMessage As Boolean = False, Optional ByVal rebuild As Boolean = False)
        Try
            Dim rows As List(Of searchcriteria) = db.ExecuteStoreQuery(Of searchcriteria)("SELECT * FROM searchcriteria WHERE movie = {0} ORDER BY ID", "SEARCHTAGINFO").ToList
            Dim withValues As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each r As searchcriteria In rows
                If Not IsNothing(r.value1) AndAlso r.value1.Trim.Length > 0 Then withValues.Add(r.category)
            Next
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim removed As Integer = 0
            For Each r As searchcriteria In rows
                Dim v As String = If(r.value1, "").Trim
                Dim key As String = r.category & UDELIM & v
                If (v.Length = 0 AndAlso withValues.Contains(r.category)) OrElse seen.Contains(key) Then
                    ExecSQL("DELETE searchcriteria WHERE ID = {0}", r.ID)
                    removed += 1
                Else
                    seen.Add(key)
                End If
            Next
            If showMessage Then frmEZFPMessageBox.showEZFPMsgBox(removed & " repeated tag value(s) removed", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
            If rebuild AndAlso removed > 0 Then updateTagInformation(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The "add tag category" menu of the tag category pages: cmd category_new shows category flag
    ''' (index in searchCrit) for the media type shown, category_uncategorized the uncategorized
    ''' tags, category_preset imports preset flag of EZFP_TAGCATEGORY_PRESETS, category_hide (4)
    ''' stops showing category flag. Returns the category changed.
    ''' </summary>
    Public Function addTagCategoryMenu_OnClick(ByVal cmd As Integer, ByVal flag As Integer) As String
        Dim category As String = ""
        Dim letter As String = If(mediaType = mediaTypes.movies, "M", "P")
        Try
            Select Case cmd
                Case addTagCategoryMenuOptions.category_new
                    category = getSearchCritCategory(flag)
                    If category.Length > 0 Then frmSettings.ToggleTagCategoryAssignment(letter, True, category)
                Case addTagCategoryMenuOptions.category_uncategorized
                    category = EZFP_UNCATEGORIZED_TAGS
                    frmSettings.ToggleTagCategoryAssignment(letter, True, category)
                    loadUncategorizedTags(True, False)
                Case addTagCategoryMenuOptions.category_preset_header
                    ' The header only opens the preset submenu.
                    Return ""
                Case addTagCategoryMenuOptions.category_preset
                    Dim presets() As String = Split(EZFP_TAGCATEGORY_PRESETS, ",")
                    If flag < 0 OrElse flag >= presets.Length Then Return ""
                    If presets(flag).Trim.Equals("Configure presets") Then
                        doConfigureTagCategoryPresets()
                        Return ""
                    ElseIf presets(flag).StartsWith("Preset:") Then
                        category = presets(flag).Replace("Preset: ", "").Trim
                        frmSettings.doImportTagPreset(category, False, False, True, False, "", False)
                    End If
                Case addTagCategoryMenuOptions.category_hide
                    category = getSearchCritCategory(flag)
                    If category.Length > 0 Then frmSettings.ToggleTagCategoryAssignment(letter, False, category)
            End Select
            If category.Length > 0 Then updateTagInformation(True)
        Catch ex As Exception
        End Try
        Return category
    End Function

    ''' <summary>Opens the list of tag category presets (Settings, type 11).</summary>
    Public Sub doConfigureTagCategoryPresets()
        frmEZFPEditSettings.initMe(11, "")
    End Sub

    ''' <summary>Opens Settings on Tag Settings (tag categories and values).</summary>
    Public Sub doConfigureTags()
        frmMain.displaySettings(4, If(IsNothing(Form.ActiveForm), frmMain, Form.ActiveForm))
    End Sub

    ''' <summary>
    ''' Extracts the text of a tag category preset (Actors, Actresses, Adult, Genre...) from the
    ''' tag_category_presets resource to the temp folder as &lt;preset&gt;.txt, for importSearchTags.
    ''' The people presets become cast categories.
    ''' </summary>
    Public Sub doImportTagCategoryPreset(ByVal preset As String)
        Try
            If IsNothing(preset) OrElse preset.Trim.Length = 0 Then Exit Sub
            Dim outFile As String = LocalAppDataTempFolder & "\" & preset.Trim & ".txt"
            Using ms As New MemoryStream(My.Resources.tag_category_presets)
                Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(ms)
                    For Each entry As Ionic.Zip.ZipEntry In zip
                        If String.Equals(Path.GetFileName(entry.FileName), preset.Trim & ".txt", StringComparison.OrdinalIgnoreCase) Then
                            Using fs As New FileStream(outFile, FileMode.Create, FileAccess.Write)
                                entry.Extract(fs)
                            End Using
                            Exit For
                        End If
                    Next
                End Using
            End Using
            If Not File.Exists(outFile) Then Exit Sub
            Select Case LCase(preset.Trim)
                Case "actors", "actresses", "adult"
                    For Each line As String In File.ReadAllLines(outFile)
                        If line.Trim.StartsWith("Category", StringComparison.OrdinalIgnoreCase) AndAlso line.Contains("=") Then
                            Dim category As String = line.Substring(line.IndexOf("=") + 1).Trim
                            If category.Length > 0 AndAlso Not isTagCategoryCast(category) Then
                                g_tagcategorycast = If(g_tagcategorycast.Length > 0, g_tagcategorycast & ":", "") & LCase(category)
                                setConfigValueByParam("tagcategorycast", g_tagcategorycast, Nothing, False, False)
                            End If
                            Exit For
                        End If
                    Next
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Imports a tag category from a text file ("Category=name", then one value per line, as the
    ''' export writes it). With promptForFile and no filename the file is asked for. replaceValues
    ''' drops the values the category had; categoryName overrides the name in the file;
    ''' skipTagInformationUpdate leaves the reload of the tag information to the caller.
    ''' isPluginInstall shows the progress in the status line. Returns nothing; bypassUI shows no
    ''' message.
    ''' </summary>
    Public Sub importSearchTags(Optional ByVal filename As String = "", Optional ByVal promptForFile As Boolean = True, Optional ByVal replaceValues As Boolean = False,
                                Optional ByVal categoryName As String = "", Optional ByVal bypassUI As Boolean = False, Optional ByVal isPluginInstall As Boolean = False,
                                Optional ByVal skipTagInformationUpdate As Boolean = False)
        Try
            If IsNothing(filename) Then filename = ""
            If filename.Trim.Length = 0 AndAlso promptForFile Then
                Using ofd As New OpenFileDialog
                    ofd.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
                    ofd.Title = "Import tag category"
                    If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
                    filename = ofd.FileName
                End Using
            End If
            If Not File.Exists(filename) Then Exit Sub

            Dim category As String = If(categoryName, "").Trim
            Dim values As New List(Of String)
            For Each line As String In File.ReadAllLines(filename)
                Dim l As String = line.Trim
                If l.Length = 0 Then Continue For
                If l.StartsWith("Category", StringComparison.OrdinalIgnoreCase) AndAlso l.Contains("=") AndAlso values.Count = 0 Then
                    If category.Length = 0 Then category = l.Substring(l.IndexOf("=") + 1).Trim
                    Continue For
                End If
                values.Add(l)
            Next
            category = formatTag(category.Replace("[", "").Replace("]", ""), False).Replace("<", "").Replace(">", "").Trim
            If category.Length = 0 Then
                If Not bypassUI Then frmEZFPMessageBox.showEZFPMsgBox("No category found. The first line must be Category=[name]", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
                Exit Sub
            End If
            If isPluginInstall Then frmMain.displayStatus("Installing " & category & "...", False, -1, False)

            Dim isNewCategory As Boolean = (db.ExecuteStoreQuery(Of Integer)("SELECT COUNT(*) FROM searchcriteria WHERE movie = {0} AND category = {1}", "SEARCHTAGINFO", category).FirstOrDefault = 0)
            If replaceValues AndAlso Not isNewCategory Then ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1} AND value1 <> {2}", "SEARCHTAGINFO", category, "")
            If isNewCategory Then
                ' A category keeps an empty row, so it exists even without values.
                ExecSQL("INSERT INTO searchcriteria (ID, movie, category, value1) VALUES ({0}, {1}, {2}, {3})", getNextSearchCriteriaId(), "SEARCHTAGINFO", category, "")
                frmSettings.ToggleTagCategoryAssignment("M", True, category)
                frmSettings.ToggleTagCategoryAssignment("P", True, category)
            End If
            Dim imported As Integer = 0
            For Each v As String In values
                If addNewTagValueToCategory(v, category, True, True) Then imported += 1
            Next

            If Not skipTagInformationUpdate Then updateTagInformation(True)
            If isPluginInstall Then frmMain.displayStatus("", False, -1, False)
            If Not bypassUI Then frmEZFPMessageBox.showEZFPMsgBox(imported & " tag(s) imported into <b>" & category & "</b>", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the tag replacements listed in tagreplacements.txt of the program folder (one
    ''' "old=new" per line, an empty new removes the tag) to the tags of the videos, clips, video
    ''' folders and video categories, and reports how many items changed.
    ''' </summary>
    Public Sub checkForVideoProgramTagReplacements()
        Try
            Dim replacements As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim listFile As String = Path.Combine(LocalAppDataFolder, "tagreplacements.txt")
            If File.Exists(listFile) Then
                For Each line As String In File.ReadAllLines(listFile)
                    If Not line.Contains("=") Then Continue For
                    Dim oldTag As String = line.Substring(0, line.IndexOf("=")).Trim
                    If oldTag.Length > 0 AndAlso Not replacements.ContainsKey(oldTag) Then replacements.Add(oldTag, formatTag(line.Substring(line.IndexOf("=") + 1), False))
                Next
            End If
            If replacements.Count = 0 Then
                frmEZFPMessageBox.showEZFPMsgBox("No tag replacements found in " & listFile, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
                Exit Sub
            End If
            showCursor(1)
            Dim changed As Integer = 0
            Dim types As String = String.Join(",", New Integer() {mediaTypes.movie, mediaTypes.clips, mediaTypes.videofolder, mediaTypes.videocategory, mediaTypes.videomultifolder})
            For Each k As keyword In db.ExecuteStoreQuery(Of keyword)("SELECT id, keyword AS keyword1, type, remoteID, GUID, fullpath, filename, keytags FROM keyword WHERE type IN (" & types & ")").ToList
                Dim tags As List(Of String) = getTagsFromKeytags(k.keytags)
                Dim result As New List(Of String)
                Dim modified As Boolean = False
                For Each t As String In tags
                    Dim n As String = t
                    If replacements.ContainsKey(t) Then
                        n = replacements(t)
                        modified = True
                    End If
                    If n.Length > 0 AndAlso Not result.Contains(n, StringComparer.OrdinalIgnoreCase) Then result.Add(n)
                Next
                If modified Then
                    ExecSQL("UPDATE keyword SET keytags = {0} WHERE ID = {1}", String.Join(" ", result.Select(Function(t) """" & t & """")), k.ID)
                    changed += 1
                End If
            Next
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Tags replaced for " & changed & " item(s)", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
        Catch ex As Exception
            showCursor(0)
        End Try
    End Sub

#End Region

#Region "Editing tags"

    ''' <summary>Reads the tags of the item shown in the media info again (after a tag was edited).</summary>
    Private Sub doReloadMediaInfoKeywords()
        If Not frmMediaInfo.Visible OrElse frmMediaInfo.currentContentInfo = "" Then Exit Sub
        loadAssignedKeywords(frmMediaInfo.currentContentInfo, If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords), searchCrit, frmMediaInfo.wbMediaInfo,
                             frmMediaInfo.currentContentType, False, False, frmMediaInfo.currentContentID, True)
    End Sub

    ''' <summary>
    ''' Opens the tag editor (frmEditCast) for the i-th value of category x of a tag category page.
    ''' medType 1 is the media info, any other the search dialog, whose tags are shown again.
    ''' </summary>
    Public Sub doEditTagFromCategories(ByVal x As Integer, ByVal i As Integer, ByVal medType As Integer)
        Try
            Dim category As String = getSearchCritCategory(x)
            If category.Length = 0 OrElse i < 2 OrElse i > searchCrit(x).Count Then Exit Sub
            Dim tag As String = CStr(searchCrit(x)(i))
            If category = EZFP_RECENT_TAGS OrElse category = EZFP_UNCATEGORIZED_TAGS Then
                category = getTagCategoryFromTag(tag)
                If category.Length = 0 Then category = EZFP_UNCATEGORIZED_TAGS
            End If
            If frmMain.doShowTagInfo(tag, category, -1, 0, isTagCategoryCast(category)) Then
                If medType = 1 Then
                    doReloadMediaInfoKeywords()
                Else
                    setupAssignedTags(False)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the tag editor for the id-th assigned tag (keys sorted as listed) of the media info
    ''' (medType 1), the tag group (2) or the search page (3), or for tag / category when given.
    ''' </summary>
    Public Sub doEditTagInfo(ByVal id As Integer, ByVal medType As Integer, ByVal tag As String, ByVal category As String, ByVal isCast As Boolean)
        Try
            If IsNothing(tag) OrElse tag.Trim.Length = 0 Then
                Dim keywords As Dictionary(Of String, String)
                Select Case medType
                    Case 2
                        keywords = If(mediaType = mediaTypes.movies, g_moviePresetKeywords, g_picturePresetKeywords)
                    Case 3
                        keywords = If(mediaType = mediaTypes.movies, g_movieSearchKeywords, g_pictureSearchKeywords)
                    Case Else
                        keywords = If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords)
                End Select
                Dim c As String = ""
                getTagAndCategoryFromAssignedTagsByIdx(id, keywords, tag, c)
                tag = tag.Replace(EZFP_EXACT_TAG, "").Replace(EZFP_EXCLUDE_TAG, "")
                If IsNothing(category) OrElse category.Trim.Length = 0 Then category = getTagCategoryFromTag(tag)
            End If
            If tag.Length = 0 Then Exit Sub
            If IsNothing(category) OrElse category.Trim.Length = 0 Then category = EZFP_UNCATEGORIZED_TAGS
            If frmMain.doShowTagInfo(tag, category, -1, 0, isCast OrElse isTagCategoryCast(category)) Then
                If medType = 1 Then
                    doReloadMediaInfoKeywords()
                Else
                    setupAssignedTags(False)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Importing tags to media"

    ''' <summary>
    ''' The items the tag imports work on: the item shown when owner is the media info, otherwise
    ''' the selected videos (clips, when the clips are shown) or pictures; mType eArchive takes the
    ''' selected pictures too. currentOnly takes the first item only; maxItems above 0 limits the
    ''' count.
    ''' </summary>
    Public Function getSelectedMediaItems(ByVal mType As Integer, ByVal owner As Form, ByVal currentOnly As Boolean, ByVal maxItems As Integer) As List(Of SelectedMediaItem)
        Dim items As New List(Of SelectedMediaItem)
        Try
            If owner Is frmMediaInfo AndAlso frmMediaInfo.currentContentInfo <> "" Then
                Dim id As Integer = -1
                Integer.TryParse(frmMediaInfo.currentContentID, id)
                If frmMediaInfo.currentContentType = mediaTypes.clips Then
                    Dim clipname As String = frmMediaInfo.currentContentInfo.Replace(EZFP_CONTENT_CLIP, "")
                    items.Add(New SelectedMediaItem(clipname, -1, clipname, id))
                Else
                    items.Add(New SelectedMediaItem(frmMediaInfo.currentContentInfo, id))
                End If
            ElseIf mType = 0 AndAlso (bShowingVideoClips OrElse bShowingPlaylist) Then
                For Each k In g_ezfpVideoObject.Keys.ToList
                    Dim v = g_ezfpVideoObject(k)
                    If v.selected Then
                        If v.isclip Then
                            items.Add(New SelectedMediaItem(v.videoname, -1, v.clipname, v.clipid))
                        Else
                            items.Add(New SelectedMediaItem(v.videoname, -1))
                        End If
                    End If
                Next
            ElseIf mType = 0 Then
                For Each p As videoSelectedParams In g_videoSelectedParams.Values
                    items.Add(New SelectedMediaItem(p.fullpath & p.filename, p.ID))
                Next
            ElseIf Not IsNothing(tblPictures) Then
                For Each p As pictures In tblPictures.FindAll(Function(t) t.selected)
                    items.Add(New SelectedMediaItem(p.fullpath & p.filename, p.ID))
                Next
            End If
        Catch ex As Exception
        End Try
        If currentOnly AndAlso items.Count > 1 Then items = items.GetRange(0, 1)
        If maxItems > 0 AndAlso items.Count > maxItems Then items = items.GetRange(0, maxItems)
        Return items
    End Function

    ''' <summary>
    ''' Adds tags to one item: the clip clipID (named displayName) or the file, folder or category
    ''' mediaName (id mediaID). replaceTags makes them the item's only tags.
    ''' </summary>
    Public Sub doAddTagsToMediaItem(ByVal tags As Dictionary(Of String, String), ByVal mediaID As Integer, ByVal mediaName As String, ByVal clipID As Integer,
                                    ByVal displayName As String, ByVal replaceTags As Boolean)
        Try
            If IsNothing(tags) OrElse tags.Count = 0 OrElse IsNothing(mediaName) Then Exit Sub
            Dim key As String = mediaName
            Dim medType As Integer
            If clipID > -1 Then
                key = EZFP_CONTENT_CLIP & If(String.IsNullOrEmpty(displayName), mediaName, displayName).Replace(EZFP_CONTENT_CLIP, "")
                medType = mediaTypes.clips
            ElseIf mediaName.StartsWith(EZFP_CONTENT_FOLDER) Then
                medType = If(mediaType = mediaTypes.movies, mediaTypes.videofolder, mediaTypes.imagefolder)
            ElseIf mediaName.StartsWith(EZFP_CONTENT_MULTIPLEFOLDERS) Then
                medType = If(mediaType = mediaTypes.movies, mediaTypes.videomultifolder, mediaTypes.multifolder)
            ElseIf mediaName.StartsWith(EZFP_CONTENT_CATEGORY) Then
                medType = If(mediaType = mediaTypes.movies, mediaTypes.videocategory, mediaTypes.category)
            Else
                medType = If(mediaType = mediaTypes.movies, mediaTypes.movie, mediaTypes.picture)
            End If
            Dim current As New Dictionary(Of String, String)
            If Not replaceTags Then loadAssignedKeywords(key, current, Nothing, Nothing, medType, False, True, If(clipID > -1, CStr(clipID), CStr(mediaID)), False)
            addToAssignedKeywords(current, key, medType, replaceTags, tags, Nothing, True, False, True, True, False, False, False, clipID, -1, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The .nfo file of a video or picture as Settings > Import Settings say: the file of its name
    ''' beside it or in the custom NFO folder ("nfofolder"), else below that folder with "search
    ''' sub-folders"; its title, the elements listed for the description ("Element: value" lines) and
    ''' for the tags (an element with child elements, as actor and set, gives its name), the thumb as
    ''' Boxcover and the fanart thumbs (URLs, or paths from the .nfo's folder).
    ''' </summary>
    Private Function getNFOTags(ByVal item As SelectedMediaItem) As NFOImportData
        Dim nfo As New NFOImportData(item.mediaID, item.mediaName, If(mediaType = mediaTypes.movies, mediaTypes.movie, mediaTypes.picture))
        Try
            Dim nfoFile As String = Path.ChangeExtension(item.mediaName, ".nfo")
            Dim folder() As String = Split(getConfigValueByParam("nfofolder"), UDELIM)
            If folder(0) = "Y" AndAlso folder.Length > 1 AndAlso folder(1) <> "" Then nfoFile = Path.Combine(folder(1), Path.GetFileName(nfoFile))
            If Not File.Exists(nfoFile) AndAlso getConfigValueBooleanByParam("chkimportnfo_searchsubfolders") AndAlso Directory.Exists(Path.GetDirectoryName(nfoFile)) Then
                nfoFile = Directory.GetFiles(Path.GetDirectoryName(nfoFile), Path.GetFileName(nfoFile), SearchOption.AllDirectories).FirstOrDefault
            End If
            If Not File.Exists(nfoFile) Then Return nfo
            Dim root As XElement = XDocument.Load(nfoFile).Root
            Dim valueOf = Function(el As XElement) If(el.HasElements, If(el.Element("name")?.Value, ""), el.Value).Trim
            Dim named = Function(list As String) root.Elements.Where(Function(el) Split(LCase(list), ";").Contains(LCase(el.Name.LocalName)) AndAlso valueOf(el) <> "")
            Dim imageOf = Function(el As XElement) If(LCase(el.Value.Trim).StartsWith("http"), el.Value.Trim, Path.Combine(Path.GetDirectoryName(nfoFile), el.Value.Trim))
            Dim descList As String = getConfigValueByParam("importnfodata_description"), tagList As String = getConfigValueByParam("importnfodata_tags")
            If descList = "" Then descList = frmSettings.txtImportNFOData_description.Text
            If tagList = "" Then tagList = frmSettings.txtImportNFOData_tags.Text
            nfo.Title = If(root.Element("title")?.Value, "").Trim
            For Each n As String In Split(LCase(descList), ";").Distinct
                Dim values As List(Of String) = named(n).Select(valueOf).ToList
                If values.Count > 0 Then nfo.Description &= StrConv(n, VbStrConv.ProperCase) & ": " & String.Join(", ", values) & vbCrLf
            Next
            nfo.Description = nfo.Description.Trim
            For Each el As XElement In named(tagList)
                Dim t As String = formatTag(valueOf(el), False)
                If t.Length > 0 AndAlso Not nfo.Tags.ContainsKey(LCase(t)) Then nfo.Tags.Add(LCase(t), t)
            Next
            If Not IsNothing(root.Element("thumb")) Then nfo.Boxcover = imageOf(root.Element("thumb"))
            If Not IsNothing(root.Element("fanart")) Then root.Element("fanart").Elements("thumb").ToList.ForEach(Sub(el) nfo.Fanart.Add(imageOf(el)))
        Catch ex As Exception
        End Try
        Return nfo
    End Function

    ''' <summary>
    ''' Gives a video or picture the title, description, thumbnail (videos) and fan art (media art)
    ''' of its .nfo file whose boxes Settings > Import Settings tick.
    ''' </summary>
    Private Sub doImportNFOData(ByVal nfo As NFOImportData)
        If nfo.mediaID < 0 Then Exit Sub
        Dim isVideo As Boolean = nfo.mediaType = mediaTypes.movie
        Dim imageOf = Function(f As String) If(LCase(f).StartsWith("http"), downloadfile(f, "", "", "", "", False, True), f)
        If nfo.Title <> "" AndAlso getConfigValueBooleanByParam("chkimportnfo_title", True) Then
            If isVideo Then saveVideoTitle(nfo.mediaID, nfo.mediaName, nfo.Title, False, False) Else saveImageTitle(nfo.mediaID, nfo.mediaName, nfo.Title, False, False)
        End If
        If nfo.Description <> "" AndAlso getConfigValueBooleanByParam("chkimportnfo_description", True) Then setMediaDescription(nfo.Description, nfo.mediaType, nfo.mediaName, nfo.mediaID, True)
        If isVideo AndAlso nfo.Boxcover <> "" AndAlso getConfigValueBooleanByParam("chkimportnfo_thumbnail", True) Then doUpdateVideoThumbnailWithLocalImage(nfo.mediaName, imageOf(nfo.Boxcover), nfo.mediaID, False)
        If getConfigValueBooleanByParam("chkimportnfo_fanart", True) Then
            For Each f As String In nfo.Fanart
                insertImageAsMediaArt(nfo.mediaID, imageOf(f), mediaArtType.Other, False, True, False, "", "", "", "", "", False, LCase(f).StartsWith("http"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The tag imports of the tag menu and the media info: cmd 1 parses file names into tags
    ''' (frmParseFilenameToTags), 2 imports the tags of the file metadata, 3 the .nfo files (tags,
    ''' title, description and art as the Import Settings say), for the selected items (or the one
    ''' frm shows).
    ''' </summary>
    Public Sub doMediaTagImport(ByVal cmd As Integer, ByVal frm As Form, ByVal ownerType As Integer)
        Try
            Select Case cmd
                Case 1
                    frmParseFilenameToTags.ownerType = ownerType
                    frmParseFilenameToTags.ShowDialog(frm)
                    If frm Is frmMediaInfo Then doReloadMediaInfoKeywords()
                Case 2, 3
                    If cmd = 2 AndAlso mediaType = mediaTypes.movies AndAlso Not (frm Is frmMediaInfo) Then
                        frmMain.refreshMovieMetadata()
                        Exit Sub
                    End If
                    Dim items As List(Of SelectedMediaItem) = getSelectedMediaItems(mediaType, frm, False, 0)
                    If items.Count = 0 Then Exit Sub
                    showCursor(1)
                    Dim pending As New Dictionary(Of String, String)
                    Dim add2Uncat As Boolean = isUncategorizedTagsAssigned()
                    For Each item As SelectedMediaItem In items
                        Dim tags As New Dictionary(Of String, String)
                        frmMain.displayStatus("Importing tags for '" & item.mediaName & "'...", False, -1, False)
                        If cmd = 3 Then
                            Dim nfo As NFOImportData = getNFOTags(item)
                            If getConfigValueBooleanByParam("chkimportnfo_tags", True) Then tags = nfo.Tags
                            doImportNFOData(nfo)
                        Else
                            Dim info As Object = getMetadatainfo(item.mediaName, If(mediaType = mediaTypes.movies, mediaTypes.movie, mediaTypes.picture), frmMain.g_ezfpMetaDataImportParams.txtMetadata, True)
                            If Not IsNothing(info) AndAlso Not IsNothing(info.tags) Then
                                For Each t As String In Split(info.tags, ";")
                                    t = formatTag(t)
                                    If t.Length > 0 AndAlso Not tags.ContainsKey(LCase(t)) Then tags.Add(LCase(t), t)
                                Next
                            End If
                        End If
                        If tags.Count > 0 Then
                            doAddImportTagsToUncategorized(add2Uncat, pending, tags)
                            doAddTagsToMediaItem(tags, item.mediaID, item.mediaName, item.additionalID, item.additionaName, False)
                        End If
                        ' A restricted licence updates the first item only.
                        If ChvFltIBwmf4tPWU5mP5vl107 = True Then Exit For
                    Next
                    doUpdateUncategorizedTagsAfterImport(add2Uncat, pending)
                    frmMain.displayStatus("", False, -1, False)
                    showCursor(0)
                    If frm Is frmMediaInfo Then doReloadMediaInfoKeywords()
            End Select
        Catch ex As Exception
            showCursor(0)
        End Try
    End Sub

#End Region

#Region "Media counts"

    ''' <summary>A value for a LIKE pattern with ESCAPE '!': ! % _ and [ are matched as themselves.</summary>
    Public Function escapeLikePattern(ByVal value As String) As String
        Return value.Replace("!", "!!").Replace("%", "!%").Replace("_", "!_").Replace("[", "![")
    End Function

    ''' <summary>
    ''' Number of videos (mtype 0) or pictures (1) tagged as tagSQL says (a condition on keytags),
    ''' themselves, through their folder or through their category; mediaSQL narrows the media.
    ''' </summary>
    Public Function getMediaCountByTag(ByVal mtype As Integer, ByVal tagSQL As StringBuilder, Optional ByVal mediaSQL As String = "") As Integer
        Try
            If IsNothing(tagSQL) OrElse tagSQL.ToString.Trim.Length = 0 Then Return 0
            Dim cond As String = tagSQL.ToString
            Dim isImage As Boolean = (mtype = 1)
            Dim sql As New StringBuilder
            sql.Append("SELECT COUNT(*) FROM " & If(isImage, "pictures", "movies") & " WHERE (")
            sql.Append(" ID IN (SELECT remoteID FROM keyword WHERE type = " & CInt(If(isImage, keywordTypeEnum.PICTURE, keywordTypeEnum.MOVIE)) & " AND (" & cond & "))")
            sql.Append(" OR fullpath IN (SELECT REPLACE(keyword, '" & EZFP_CONTENT_FOLDER & "', '') FROM keyword WHERE type = " & CInt(If(isImage, keywordTypeEnum.PICTURE_FOLDER, keywordTypeEnum.FOLDER)) & " AND (" & cond & "))")
            sql.Append(" OR categoryid IN (SELECT id FROM categories WHERE mtype = " & If(isImage, 1, 0) & " AND category IN (SELECT REPLACE(keyword, '" & EZFP_CONTENT_CATEGORY & "', '') FROM keyword WHERE type = " & CInt(If(isImage, keywordTypeEnum.PICTURE_CATEGORY, keywordTypeEnum.CATEGORY)) & " AND (" & cond & "))))")
            If Not IsNothing(mediaSQL) AndAlso mediaSQL.Trim.Length > 0 Then sql.Append(" AND (" & mediaSQL & ")")
            Return db.ExecuteStoreQuery(Of Integer)(sql.ToString).FirstOrDefault
        Catch ex As Exception
        End Try
        Return 0
    End Function

#End Region

End Module
