' Handles the search form's tag presets, tag-panel commands and search-criteria controls. Three
' fields steer it. mediaType picks the video or image search controls. ivw picks which media type
' the tag commands forward. appendPreset both prefixes every stored preset name and decides
' whether a preset is handled as video or picture. The global preset keyword dictionaries are
' shared state: applyTagPreset reads them and deletePreset empties them. Splitter positions are
' written to config when the form hides and read back by initConfig when it shows again.
Imports System.Data.SqlServerCe

Imports System.Data.EntityClient
Imports System.Linq

Partial Public Class VideoSearch
    Inherits EZFPManagedContainer
    ''' <summary>
    ''' Name of the preset being edited; both "" and "[new]" mean no stored preset is selected, so
    ''' deletePreset does nothing.
    ''' </summary>
    Public currentContentTagPreset As String = ""
    ''' <summary>
    ''' Prefix put in front of the trimmed preset name whenever a preset is saved or deleted; when
    ''' it equals EZFP_VIDEO_TAG_GROUP the preset is treated as a video preset, and any other value
    ''' as a picture preset.
    ''' </summary>
    Public appendPreset As String = ""
    ''' <summary>
    ''' View selector for the tag-panel wrappers below; each wrapper acts only when it holds one of
    ''' the tag-search or preset media types, and does nothing for any other value.
    ''' </summary>
    Public ivw As Integer = 0
    ''' <summary>
    ''' Declared with upper bound 2, so the array has three TabPage slots, indexes 0 to 2.
    ''' </summary>
    Public hdrTabPage(2) As TabPage

    ''' <summary>
    ''' Shared handler for the keyword box's edit menu; the clicked item's Text decides the action,
    ''' so renaming a menu item silently disables it.
    ''' </summary>
    Private Sub handleInputOptionsMenu(ByVal sender As Object)
        ' When mediaType is neither search type, txt stays Nothing, the first use throws, and the
        ' empty Catch swallows it.
        Dim txt As ComboBox
        Select mediaType
            Case mediaTypes.recent_video_search
                txt = cmboKeyword
            Case mediaTypes.recent_image_search
                txt = cmboKeyword1
        End Select
        ' Copy or Cut with nothing selected passes an empty string to Clipboard.SetText, which
        ' throws; the clipboard has already been cleared at that point and the exception is
        ' swallowed.
        Try
            ' sender is typed Object, so .text is resolved at run time; this relies on late
            ' binding.
            Select Case sender.text
                Case "Copy"
                    Clipboard.Clear()
                    Clipboard.SetText(txt.SelectedText)
                Case "Paste"
                    txt.SelectedText = Clipboard.GetText
                Case "Cut"
                    Clipboard.Clear()
                    Clipboard.SetText(txt.SelectedText)
                    txt.SelectedText = ""
                Case "Delete"
                    txt.SelectedText = ""
                Case "Select all"
                    txt.SelectAll()
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub

    ''' <summary>
    ''' Double buffering combined with AllPaintingInWmPaint and UserPaint makes the form draw itself
    ''' off-screen in one pass, and ResizeRedraw repaints the whole client area on every resize
    ''' instead of only the exposed strip.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub
    ''' <summary>
    ''' appendPreset, not pid, decides which loader runs, so appendPreset must be set before this is
    ''' called.
    ''' </summary>
    Public Sub loadPreset(pid As String)
        If appendPreset = EZFP_VIDEO_TAG_GROUP Then
            loadVidTagPreset(pid)
        Else
            loadPicTagPreset(pid)
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then clears the matching global keyword dictionary and writes it back
    ''' under the same prefixed, trimmed name that savePicTagPreset uses, so the stored entries for
    ''' that name are replaced by an empty set.
    ''' </summary>
    Public Sub deletePreset()
        Dim mr As MsgBoxResult
        ' VB's And evaluates both comparisons; that is harmless here because neither has side
        ' effects.
        If currentContentTagPreset <> "" And currentContentTagPreset <> "[new]" Then
            mr = frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to delete '" & currentContentTagPreset & "'?", _
                                                  MsgBoxStyle.Exclamation, _
                                                  MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", _
                                                  False, 0, False, 0, Nothing, False, False, Nothing, False, "", _
                                                  False, False, "", False, False, False, False)
            If mr = MsgBoxResult.Yes Then
                If appendPreset = EZFP_VIDEO_TAG_GROUP Then
                    g_moviePresetKeywords.Clear()
                    updateKeywordContent(appendPreset & Trim(currentContentTagPreset), _
                                         g_moviePresetKeywords, _
                                         mediaTypes.preset_movie_search, -1, False, "", -1, False)
                    ' After the delete, the preset list is rebuilt and a blank preset is loaded,
                    ' so the deleted name is no longer current on screen.
                    initContentTagPresets("")
                    loadVidTagPreset("")
                    ' Marks the main tag menu's video group list as stale so it is rebuilt; the
                    ' picture branch sets imageTagGroupsChanged in the same way.
                    frmMain.g_TagMenuStrip.videoTagGroupsChanged = True
                Else
                    g_picturePresetKeywords.Clear()
                    updateKeywordContent(appendPreset & Trim(currentContentTagPreset), _
                                         g_picturePresetKeywords, _
                                         mediaTypes.preset_image_search, -1, False, "", -1, False)
                    initContentTagPresets("")
                    loadPicTagPreset("")
                    frmMain.g_TagMenuStrip.imageTagGroupsChanged = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes one searchcriteria row per TagCriteria, all under the prefixed preset name, with the
    ''' criterion's category and its value in value1; the list is passed ByRef but is only read. An
    ''' empty list writes nothing and shows no message.
    ''' </summary>
    Private Sub savePicTagPreset(presetName As String, ByRef tagpresetfilter As List(Of TagCriteria))
        presetName = appendPreset & Trim(presetName)
        ' The cursor is changed and a busy cursor is shown for the duration of the loop, and
        ' showCursor(0) restores it afterwards.
        setCursor(False, False)

        ' Raised for the whole loop and lowered before saveDBConn, so the per-row SaveChanges
        ' calls run while this flag is set.
        bMaintainDBConnection = True

        showCursor(1)

        Dim bSaveFailed As Boolean = False
        For Each tpf As TagCriteria In tagpresetfilter
            ' Each row asks for a fresh id inside the loop, so a failed row still uses up the id
            ' it was given.
            Dim nid As Integer = getNextSearchCriteriaId()
            Dim sc As searchcriteria = Nothing
            Try
                sc = searchcriteria.Createsearchcriteria(nid, presetName, tpf.category)

                sc.value1 = tpf.value

                db.searchcriteria.AddObject(sc)
                ' Each row is saved on its own, so a row that fails is detached and skipped
                ' while earlier rows stay committed.
                db.SaveChanges()
            Catch ex As Exception
                ' Besides the reason the existing comment gives, detaching matters because an
                ' entity that failed to save stays in the Added state; without the detach the next
                ' row's SaveChanges would try to insert it again and fail as well.
                bSaveFailed = True
                If sc IsNot Nothing AndAlso sc.EntityState <> System.Data.EntityState.Detached Then
                    db.searchcriteria.Detach(sc)
                End If
            End Try
        Next

        bMaintainDBConnection = False

        saveDBConn(True, False, False, False)

        showCursor(0)

        ' A single summary message follows the loop; it shows the prefixed name, so appendPreset
        ' appears in the text.
        If bSaveFailed Then
            frmEZFPMessageBox.showEZFPMsgBox("Some entries of preset '" & presetName & "' could not be saved.", _
                                             MsgBoxStyle.Exclamation, _
                                             MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", _
                                             False, 0, False, 0, Nothing, False, False, Nothing, False, "", _
                                             False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Pushes the current preset's keyword values to the open media item and closes the form; when
    ''' the relevant dictionary is empty nothing happens and the form stays open.
    ''' </summary>
    Public Sub applyTagPreset()
        Dim newTags As Dictionary(Of String, String)
        Select Case mediaType
            Case mediaTypes.recent_video_search
                If g_moviePresetKeywords.Count > 0 Then
                    newTags = New Dictionary(Of String, String)
                    For Each kvp As KeyValuePair(Of String, String) In g_moviePresetKeywords
                        ' Only the dictionary values are used; the keys are dropped and each value
                        ' goes through formatTag before being added.
                        Dim ft As String = formatTag(kvp.Value.ToString, False)
                        ' The formatted tag is both key and value, so two preset values that
                        ' format to the same tag end up as a single entry.
                        newTags(ft) = ft
                    Next
                    ' The form closes only after the tags are handed over, so any exception from
                    ' addTagsToMovie leaves the form open.
                    frmMediaInfo.addTagsToMovie(newTags, False)
                    Me.Close()
                End If
            Case mediaTypes.recent_image_search
                If g_picturePresetKeywords.Count > 0 Then
                    newTags = New Dictionary(Of String, String)
                    For Each kvp As KeyValuePair(Of String, String) In g_picturePresetKeywords
                        Dim ft As String = formatTag(kvp.Value.ToString, False)
                        newTags(ft) = ft
                    Next
                    frmMediaInfo.addTagsToPicture(newTags, False)
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Repaints pnlTopBorder each time the form's Text changes.
    ''' </summary>
    Private Sub VideoSearch_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        pnlTopBorder.Refresh()
    End Sub

    Public Sub toggleTagCategories()
    End Sub

    Public Sub doToggleTagCategories(showit As Boolean)
    End Sub

    ''' <summary>
    ''' The mouse-over hook and the bWebDocComplete flag are set before the categories are rendered,
    ''' and the form is resized last so the layout reflects the loaded content.
    ''' </summary>
    Private Sub wbTagCategories_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbTagCategories.DocumentCompleted
        attachWebBrowserMouseOverEvent(Me, wbTagCategories)
        bWebDocComplete = True
        doShowMediaTagCategories(wbTagCategories)
        doResizeMe()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub cbClear_Click(sender As Object, e As EventArgs) Handles cbClear.Click
        Call doClearSearch()
    End Sub
    ''' <summary>
    ''' The current video or image search settings are saved before doContentSearch runs; any other
    ''' mediaType value skips the save but still searches.
    ''' </summary>
    Private Sub cbSearch_Click(sender As Object, e As EventArgs) Handles cbSearch.Click
        Select Case mediaType
            Case mediaTypes.recent_video_search
                SaveVideoSearchSettings(mediaTypes.recent_video_search)
            Case mediaTypes.recent_image_search
                SaveImageSearchSettings(mediaTypes.recent_image_search)
        End Select
        doContentSearch()
    End Sub
    Public Sub doClearRecentTags()
        doGlobalClearRecentTags()
    End Sub
    Public Sub doDownloadCastImagesWrapper(catIdx As Integer)
        Call module2.doDownloadCastImages(catIdx)
    End Sub
   
    ''' <summary>
    ''' Hiding a category goes through the category menu handler with command code 4.
    ''' </summary>
    Public Sub doHideTagCategory(catIdx As Integer)
        Call addTagCategoryMenu_OnClick(4, catIdx)
    End Sub

    Public Sub doAddNewTagValue(catIdx As Integer)
        Call doGlobalAddNewTagValue(catIdx)
    End Sub
    Public Sub doFilterTagCategory(f As String, catIdx As Integer)
        doGlobalFilterTagCategory(f, catIdx, tagSearchType.search_tags_by_value_like)
    End Sub
    ''' <summary>
    ''' i = 0 turns the browser's context menu and text selection back on; any other value turns
    ''' both off. In the two tag-search views, i = 0 also stops Enter from triggering cbSearch, and
    ''' any other value makes Enter trigger it.
    ''' </summary>
    Public Sub doToggleKeyboardNav(i As Integer)
        If i = 0 Then
            wbTagCategories.IsWebBrowserContextMenuEnabled = True
            ' Selection is switched through jQuery calls run inside the page, so the loaded
            ' document must provide enableSelection and disableSelection.
            execJSScript(wbTagCategories, "$('body').enableSelection();", False)
        Else
            wbTagCategories.IsWebBrowserContextMenuEnabled = False
            execJSScript(wbTagCategories, "$('body').disableSelection();", False)
        End If
        Select Case ivw
            Case mediaTypes.movie_tag_search, mediaTypes.image_tag_search
                If i = 0 Then
                    Me.AcceptButton = Nothing
                Else
                    Me.AcceptButton = Me.cbSearch
                End If
        End Select
        doGlobalToggleKeyboardNav(i)
    End Sub
    Public Sub doShowTagImage(d As Integer, itm As Integer, tpath As String)
        doGlobalShowTagImage(d, itm, tpath, Me)
    End Sub
    Public Sub doHideTagImage()
        doGlobalHideTagImage()
    End Sub
    Public Sub doShowEZFPTooltip(tt As String)
        doGlobalShowEZFPTooltip(Me, tt, True, 4, False, 0, Nothing)
    End Sub
    Public Sub doHideEZFPTooltip()
        doGlobalHideEZFPTooltip()
    End Sub
    ''' <summary>
    ''' Both tag-search views forward image_tag_search and both preset views forward
    ''' movie_tag_search, so the value passed on is not ivw itself.
    ''' </summary>
    Public Sub doEditTagFromCategoriesWrapper(x As Integer, i As Integer)
        Select Case ivw
            Case mediaTypes.image_tag_search
                Call doEditTagFromCategories(x, i, mediaTypes.image_tag_search)
            Case mediaTypes.movie_tag_search
                Call doEditTagFromCategories(x, i, mediaTypes.image_tag_search)
            Case mediaTypes.preset_image_search
                Call doEditTagFromCategories(x, i, mediaTypes.movie_tag_search)
            Case mediaTypes.preset_movie_search
                Call doEditTagFromCategories(x, i, mediaTypes.movie_tag_search)
        End Select
    End Sub

    ''' <summary>
    ''' The keyword dictionary passed on follows ivw (search or preset, picture or movie), while the
    ''' media-type argument follows the same pairing used by the other wrappers.
    ''' </summary>
    Public Sub doAddTagToMedia(d As Integer, itm As Integer)
        Select Case ivw
            Case mediaTypes.image_tag_search
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_pictureSearchKeywords, mediaTypes.image_tag_search)
            Case mediaTypes.movie_tag_search
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_movieSearchKeywords, mediaTypes.image_tag_search)
            Case mediaTypes.preset_movie_search
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_moviePresetKeywords, mediaTypes.movie_tag_search)
            Case mediaTypes.preset_image_search
                doGlobalAddTagToMedia(d, itm, wbMediaInfo, g_picturePresetKeywords, mediaTypes.movie_tag_search)
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same ivw-to-media-type pairing as doEditTagFromCategoriesWrapper.
    ''' </summary>
    Public Sub doDeleteTag(i As Integer)
        Select Case ivw
            Case mediaTypes.image_tag_search
                doGlobalDeleteTag(i, mediaTypes.image_tag_search)
            Case mediaTypes.movie_tag_search
                doGlobalDeleteTag(i, mediaTypes.image_tag_search)
            Case mediaTypes.preset_movie_search
                doGlobalDeleteTag(i, mediaTypes.movie_tag_search)
            Case mediaTypes.preset_image_search
                doGlobalDeleteTag(i, mediaTypes.movie_tag_search)
        End Select
    End Sub
    Public Sub configureTags()
        doGlobalConfigureTags()
    End Sub
    Public Sub flagKeyword(flag As Integer, id As Integer)
        doGlobalflagKeyword(flag, id)
    End Sub
    ''' <summary>
    ''' Uses the same ivw-to-media-type pairing; the False argument is passed unchanged for every
    ''' view.
    ''' </summary>
    Public Sub doClearKeywords()
        Select Case ivw
            Case mediaTypes.image_tag_search
                doGlobalClearKeywords(mediaTypes.image_tag_search, False)
            Case mediaTypes.movie_tag_search
                doGlobalClearKeywords(mediaTypes.image_tag_search, False)
            Case mediaTypes.preset_movie_search
                doGlobalClearKeywords(mediaTypes.movie_tag_search, False)
            Case mediaTypes.preset_image_search
                doGlobalClearKeywords(mediaTypes.movie_tag_search, False)
        End Select
    End Sub
    ''' <summary>
    ''' Sets bWebDocComplete, the same flag set by the categories browser, so either page finishing
    ''' marks the shared flag.
    ''' </summary>
    Private Sub wbMediaInfo_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMediaInfo.DocumentCompleted
        bWebDocComplete = True
        doResizeMe()
    End Sub

    ''' <summary>
    ''' Adds typed tag text through the same ivw pairing; the text is forwarded as it is, with no
    ''' trimming or empty check here.
    ''' </summary>
    Public Sub doAddNewTagToMedia(tag As String)
        Select Case ivw
            Case mediaTypes.image_tag_search
                doGlobalAddNewTagToMedia(tag, mediaTypes.image_tag_search)
            Case mediaTypes.movie_tag_search
                doGlobalAddNewTagToMedia(tag, mediaTypes.image_tag_search)
            Case mediaTypes.preset_movie_search
                doGlobalAddNewTagToMedia(tag, mediaTypes.movie_tag_search)
            Case mediaTypes.preset_image_search
                doGlobalAddNewTagToMedia(tag, mediaTypes.movie_tag_search)
        End Select
    End Sub

    Private Sub cbApplyTagPreset_Click(sender As Object, e As EventArgs) Handles cbApplyTagPreset.Click
        applyTagPreset()
    End Sub
    
    Public Sub doSetMyBackColor(backcolor As Color)

    End Sub
    Public Sub doSetMyForeColor(forecolor As Color)
    End Sub
    ''' <summary>
    ''' Walks the whole control tree depth-first, recolouring only Label, RadioButton and CheckBox
    ''' controls but still recursing into every child, so labels inside panels or group boxes are
    ''' reached too.
    ''' </summary>
    Public Sub doSetMyControlsForeColor(Ctrl As Control, forecolor As Color)
        Dim c As Control
        ' An exception at any depth ends the loop at that level silently, so the remaining
        ' siblings there keep their old colour.
        Try
            For Each c In Ctrl.Controls
                If TypeOf c Is Label Then
                    DirectCast(c, Label).ForeColor = forecolor
                ElseIf TypeOf c Is RadioButton Then
                    DirectCast(c, RadioButton).ForeColor = forecolor
                ElseIf TypeOf c Is CheckBox Then
                    DirectCast(c, CheckBox).ForeColor = forecolor
                End If
                doSetMyControlsForeColor(c, forecolor)
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same traversal as doSetMyControlsForeColor, applied to BackColor.
    ''' </summary>
    Public Sub doSetMyControlsBackColor(Ctrl As Control, backcolor As Color)
        Dim c As Control
        Try
            For Each c In Ctrl.Controls
                If TypeOf c Is Label Then
                    DirectCast(c, Label).BackColor = backcolor
                ElseIf TypeOf c Is RadioButton Then
                    DirectCast(c, RadioButton).BackColor = backcolor
                ElseIf TypeOf c Is CheckBox Then
                    DirectCast(c, CheckBox).BackColor = backcolor
                End If
                doSetMyControlsBackColor(c, backcolor)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Colours every panel in the tree whose Name starts with "pnlHeader": white text, with the
    ''' background read from g_programColors.
    ''' </summary>
    Private Sub doSetHeaderControlsColor(Ctrl As Control)
        Dim c As Control
        Try
            For Each c In Ctrl.Controls
                If TypeOf c Is Panel Then
                    If DirectCast(c, Panel).Name.StartsWith("pnlHeader") Then
                        DirectCast(c, Panel).ForeColor = Color.White
                        ' The stored colour is a hex string without the leading "#"; for example
                        ' "336699" becomes "#336699" before FromHtml parses it. An unparseable
                        ' value throws and ends the loop at that level.
                        DirectCast(c, Panel).BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
                    End If
                End If
                doSetHeaderControlsColor(c)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkMovieSearchUnion_CheckedChanged(sender As Object, e As EventArgs) Handles chkMovieSearchUnion.CheckedChanged
        ' The union flag is stored as "X" when checked and as an empty string when not.
        setConfigValueByParam("moviesearchunion", CStr(IIf(chkMovieSearchUnion.Checked, "X", "")), Nothing, False, False)
    End Sub
    Private Sub chkPictureSearchUnion_CheckedChanged(sender As Object, e As EventArgs) Handles chkPictureSearchUnion.CheckedChanged
        setConfigValueByParam("picturesearchunion", CStr(IIf(chkPictureSearchUnion.Checked, "X", "")), Nothing, False, False)
    End Sub
    ''' <summary>
    ''' These paired handlers tick a criterion's enable box whenever its operator or value is
    ''' edited; the Visible check keeps setup done while the form is hidden from switching criteria
    ''' on.
    ''' </summary>
    Private Sub cmbMovieDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieDate.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieDate.Checked = True
        End If
    End Sub
    Private Sub dtpMovieDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpMovieDate.ValueChanged
        If Me.Visible = True Then
            chkMovieDate.Checked = True
        End If
    End Sub
    Private Sub cmbMovieFilesize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieFilesize.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieFilesize.Checked = True
        End If
    End Sub
    Private Sub nMovieFilesize_ValueChanged(sender As Object, e As EventArgs) Handles nMovieFilesize.ValueChanged
        If Me.Visible = True Then
            chkMovieFilesize.Checked = True
        End If
    End Sub
    Private Sub cmbMovieWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieWidth.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieWidth.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is wired up elsewhere;
    ''' nMovieWidth's SelectedIndexChanged handler below is the one bound here.
    ''' </summary>
    Private Sub nMovieWidth_ValueChanged(sender As Object, e As EventArgs)
        If Me.Visible = True Then
            chkMovieWidth.Checked = True
        End If
    End Sub
    Private Sub cmbMovieHeight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieHeight.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieHeight.Checked = True
        End If
    End Sub
    Private Sub nMovieHeight_ValueChanged(sender As Object, e As EventArgs)
        If Me.Visible = True Then
            chkMovieHeight.Checked = True
        End If
    End Sub
    Private Sub cmbMovieKBPS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieKBPS.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieKbps.Checked = True
        End If
    End Sub
    Private Sub nMovieKbps_ValueChanged(sender As Object, e As EventArgs) Handles nMovieKbps.ValueChanged
        If Me.Visible = True Then
            chkMovieKbps.Checked = True
        End If
    End Sub
    Private Sub cmbMovieLength_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieLength.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieLength.Checked = True
        End If
    End Sub
    Private Sub nMovieLength_ValueChanged(sender As Object, e As EventArgs) Handles nMovieLength.ValueChanged
        If Me.Visible = True Then
            chkMovieLength.Checked = True
        End If
    End Sub
    Private Sub cmbMovieType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMovieType.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieType.Checked = True
        End If
    End Sub
    Private Sub cmbVidRatingOp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVidRatingOp.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieRating.Checked = True
        End If
    End Sub
    Private Sub cmbVideoOrientation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVideoOrientation.SelectedIndexChanged
        If Me.Visible = True Then
            chkVideoOrientation.Checked = True
        End If
    End Sub

    Private Sub cmbPictureDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPictureDate.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureDate.Checked = True
        End If
    End Sub
    Private Sub dtpPictureDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPictureDate.ValueChanged
        If Me.Visible = True Then
            chkPictureDate.Checked = True
        End If
    End Sub
    Private Sub cmbPictureFilesize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPictureFilesize.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureFilesize.Checked = True
        End If
    End Sub
    Private Sub nPictureFilesize_ValueChanged(sender As Object, e As EventArgs) Handles nPictureFilesize.ValueChanged
        If Me.Visible = True Then
            chkPictureFilesize.Checked = True
        End If
    End Sub
    Private Sub cmbPictureWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPictureWidth.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureWidth.Checked = True
        End If
    End Sub
    Private Sub cmbPictureHeight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPictureHeight.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureHeight.Checked = True
        End If
    End Sub
    Private Sub cmbPictureType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPictureType.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureType.Checked = True
        End If
    End Sub
    Private Sub cmbPicRatingOp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPicRatingOp.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureRating.Checked = True
        End If
    End Sub
    Private Sub cmbImageOrientation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbImageOrientation.SelectedIndexChanged
        If Me.Visible = True Then
            chkImageOrientation.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' nMovieWidth and the other n* width and height controls raise SelectedIndexChanged here, so
    ''' these are list controls rather than numeric spinners, unlike nMovieFilesize or nMovieKbps.
    ''' </summary>
    Private Sub nMovieWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nMovieWidth.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieWidth.Checked = True
        End If
    End Sub
    Private Sub nMovieHeight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nMovieHeight.SelectedIndexChanged
        If Me.Visible = True Then
            chkMovieHeight.Checked = True
        End If
    End Sub
    Private Sub nPictureWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nPictureWidth.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureWidth.Checked = True
        End If
    End Sub
    Private Sub nPictureHeight_SelectedIndexChanged(sender As Object, e As EventArgs) Handles nPictureHeight.SelectedIndexChanged
        If Me.Visible = True Then
            chkPictureHeight.Checked = True
        End If
    End Sub

    Private Sub cbDeleteImageKeywords_Click(sender As Object, e As EventArgs)
        doRemoveKeywords()
    End Sub
    Private Sub cbDeleteVideoKeywords_Click(sender As Object, e As EventArgs)
        doRemoveKeywords()
    End Sub

    ''' <summary>
    ''' Clearing AcceptButton while the tag box has focus makes Enter go to the KeyUp handler below,
    ''' which adds the tag, instead of pressing cbSearch.
    ''' </summary>
    Private Sub txtAddNewTag_GotFocus(sender As Object, e As EventArgs) Handles txtAddNewTag.GotFocus
        Me.AcceptButton = Nothing
    End Sub
    Private Sub txtAddNewTag_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAddNewTag.KeyUp
        ' The box is not cleared here after adding, so pressing Enter again sends the same text
        ' again.
        If e.KeyCode = Keys.Enter Then
            doAddNewTagToMedia(txtAddNewTag.Text)
        End If
    End Sub
    ''' <summary>
    ''' AcceptButton goes back to cbSearch only in the two tag-search views; in preset views it
    ''' stays Nothing after leaving the box.
    ''' </summary>
    Private Sub txtAddNewTag_LostFocus(sender As Object, e As EventArgs) Handles txtAddNewTag.LostFocus
        Select Case ivw
            Case mediaTypes.image_tag_search
                Me.AcceptButton = Me.cbSearch
            Case mediaTypes.movie_tag_search
                Me.AcceptButton = Me.cbSearch
        End Select
    End Sub
    Private Sub cbAddNewTag_Click(sender As Object, e As EventArgs) Handles cbAddNewTag.Click
        doAddNewTagToMedia(txtAddNewTag.Text)
    End Sub

    Private Sub cbClearAllTags_Click(sender As Object, e As EventArgs) Handles cbClearAllTags.Click
        doClearKeywords()
    End Sub
    Private Sub cbShowTagCategories_Click(sender As Object, e As EventArgs) Handles cbShowTagCategories.Click
    End Sub
    ''' <summary>
    ''' On show, saved layout is restored before recolouring and zooming, then the file-type and
    ''' folder or category lists are refreshed for the current mediaType. On hide, the four splitter
    ''' positions are written under the keys initConfig reads back.
    ''' </summary>
    Private Sub VideoSearch_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            initConfig()
            recolorMe()
            setFormWebZoom(Me)
            Select Case mediaType
                Case mediaTypes.recent_video_search
                    doRefreshMovieFileTypeCombo()
                    doRefreshVideoSearchFolders()
                Case mediaTypes.recent_image_search
                    doRefreshPictureFileTypeCombo()
                    doRefreshImageSearchCategories()
            End Select
        Else
            setConfigValueByParam("videosearchsplitter", CStr(splitContainerTags.SplitterDistance), Nothing, False, False)
            setConfigValueByParam("videosearchsplitter1", CStr(splitVideoSearch.SplitterDistance), Nothing, False, False)
            setConfigValueByParam("videosearchsplitter2", CStr(SplitVideoLeftOptions.SplitterDistance), Nothing, False, False)
            setConfigValueByParam("videosearchsplitter3", CStr(SplitImageLeftOptions.SplitterDistance), Nothing, False, False)
        End If
        ' Called on both show and hide, after the branch-specific work has finished.
        doFadeOutForm(Me, True)
    End Sub
    ''' <summary>
    ''' A stored value of 0 or less, including the default 0 returned when a key is missing, falls
    ''' back to fixed defaults; for example, a missing "videosearchsplitter" gives a distance of
    ''' 400.
    ''' </summary>
    Private Sub initConfig()
        Dim i As Integer
        ' If any SplitterDistance assignment throws, for instance because the saved value no
        ' longer fits the current size, the Catch skips all remaining splitters and leaves them as
        ' they were.
        Try
            i = getConfigValueIntByParam("videosearchsplitter", 0)
            If i <= 0 Then
                splitContainerTags.SplitterDistance = 400
            Else
                splitContainerTags.SplitterDistance = i
            End If
            i = getConfigValueIntByParam("videosearchsplitter1", 0)
            If i <= 0 Then
                splitVideoSearch.SplitterDistance = 410
            Else
                splitVideoSearch.SplitterDistance = i
            End If
            i = getConfigValueIntByParam("videosearchsplitter2", 0)
            If i <= 0 Then
                SplitVideoLeftOptions.SplitterDistance = 500
            Else
                SplitVideoLeftOptions.SplitterDistance = i
            End If
            i = getConfigValueIntByParam("videosearchsplitter3", 0)
            If i <= 0 Then
                SplitImageLeftOptions.SplitterDistance = 425
            Else
                SplitImageLeftOptions.SplitterDistance = i
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hovering over a keyword box shows the main form's search tooltip for that box's media type,
    ''' and leaving the box hides it.
    ''' </summary>
    Private Sub cmboKeyword_MouseEnter(sender As Object, e As EventArgs) Handles cmboKeyword.MouseEnter
        frmMain.doShowEZFPSearchToolTip(mediaTypes.recent_video_search)
    End Sub

    Private Sub cmboKeyword_MouseLeave(sender As Object, e As EventArgs) Handles cmboKeyword.MouseLeave
        frmMain.doHideEZFPTooltip()
    End Sub

    Private Sub cmboKeyword1_MouseEnter(sender As Object, e As EventArgs) Handles cmboKeyword1.MouseEnter
        frmMain.doShowEZFPSearchToolTip(mediaTypes.recent_image_search)
    End Sub

    Private Sub cmboKeyword1_MouseLeave(sender As Object, e As EventArgs) Handles cmboKeyword1.MouseLeave
        frmMain.doHideEZFPTooltip()
    End Sub
    Private Sub picAddTagCategory_Click(sender As Object, e As EventArgs) Handles picAddTagCategory.Click
        ' Cursor.Position is in screen coordinates, which is what ContextMenuStrip.Show(x, y)
        ' expects, so the menu opens at the mouse pointer.
        menuAddTagCategory.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub
    Private Sub picTagCategoryOptions_Click(sender As Object, e As EventArgs) Handles picTagCategoryOptions.Click
        configureTags()
    End Sub
    Private Sub picTagCategoryOptions_Paint(sender As Object, e As PaintEventArgs) Handles picTagCategoryOptions.Paint
        ' The options button is painted by a shared routine using the tag-category settings image
        ' from the resources.
        doPaintTagSettingsOptionButtons(e, picTagCategoryOptions, My.Resources.ezfp_tag_category_settings)
    End Sub
End Class
