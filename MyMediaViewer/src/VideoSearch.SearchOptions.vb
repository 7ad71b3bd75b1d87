' Drives one reusable dialog that works either as a video or image search panel or as a video or
' image tag-group editor. initSearchOptions picks the mode by swapping the single visible tab
' page, toggling buttons and panels, and setting appendPreset, the keyword prefix that the
' tag-group routines use to list and load presets. In search modes, the star picture boxes store a
' half-star rating in VidSearchStarRating or PicSearchStarRating, and doContentSearch hands off to
' frmMain.performMediaSearch. It may first flag every keyword as excluded and restore the flags
' afterwards. Closing is cancelled unless g_ApplicationExit is positive, so the instance and its
' Static flags persist between openings.
Partial Public Class VideoSearch
    Inherits EZFPManagedContainer

#Region "Form Controls & Routines"

    ''' <summary>
    ''' A value of zero or below means this is not an application exit: the close is cancelled so
    ''' the same instance is reused, doFadeOutForm is called, and focus returns to frmMediaInfo if
    ''' it is visible, otherwise to frmMain.
    ''' </summary>
    Private Sub VideoSearch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If g_ApplicationExit <= 0 Then
            'keep form open
            e.Cancel = True
            Call doFadeOutForm(Me, False)
            If frmMediaInfo.Visible = True Then
                frmMediaInfo.Focus()
            Else
                frmMain.Focus()
            End If
        End If
    End Sub

    Private Sub VideoSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Static keeps its value across Load events, so the block below runs only on the first
        ' load; later loads only reset the stars and the movie-length filter.
        Static loaded As Boolean
        If loaded = False Then
            loaded = True
            Try
                ' Adding the bounds of the monitor that shows frmMain shifts the designer position
                ' onto that monitor; any exception is swallowed and the designer position stays.
                Me.Left = Screen.FromControl(frmMain).Bounds.Left + Me.Left
                Me.Top = Screen.FromControl(frmMain).Bounds.Top + Me.Top
            Catch ex As Exception
            End Try
            ' Both browser controls get this form as their scripting object, so script in their
            ' pages can call this form's public members.
            Me.wbMediaInfo.ObjectForScripting = Me
            Me.wbTagCategories.ObjectForScripting = Me

            ' Matches the two buttons to the height of the add-tag text box so they line up with
            ' it.
            cbAddNewTag.Height = txtAddNewTag.Height
            cbClearAllTags.Height = txtAddNewTag.Height
        End If

        ' Every load resets all ten star images to off, for both the video and picture rows; only
        ' the images are reset here, not their Tag values.
        imgStarRating1.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        imgStarRating2.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        imgStarRating3.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        imgStarRating4.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        imgStarRating5.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")

        picimgStarRating1.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        picimgStarRating2.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        picimgStarRating3.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        picimgStarRating4.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        picimgStarRating5.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
        ' The tag-category view is toggled only when searchCrit has been set.
        If IsNothing(searchCrit) = False Then
                doToggleTagCategories(True)
        End If

        Me.nMovieLength.Value = New Date(2000, 1, 1) 'default of 12:00:00 AM
        If Me.chkMovieLength.Checked = True Then
            Me.chkMovieLength.Checked = False  'must reset if it was populated from last time
        End If

        ' Layout is recalculated after the controls above have been reset.
        Call doResizeMe()

    End Sub

    Public Sub doRefreshMovieFileTypeCombo()
        Try
            ' Normalises the settings list into bare lower-case extensions; for example "avi;
            ' .mp4;MKV" becomes "avi;mp4;MKV", then "avi;.mp4;.MKV", then ".avi;.mp4;.mkv", and
            ' the items added are avi, mp4 and mkv.
            Dim vidStr As String() = Split("." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower, ";")
            ' Any exception in the parsing or filling is swallowed, so the combo may be left empty
            ' or partly filled.
            Me.cmbMovieType.Items.Clear()
            For Each str As String In vidStr
                Me.cmbMovieType.Items.Add(str.Replace(".", ""))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doRefreshPictureFileTypeCombo()
        Try
            ' Strips each "*." and splits on ";", so a pattern list such as "*.jpg;*.png" yields
            ' the items jpg and png.
            Dim vidStr As String() = Split(EZFP_IMAGE_FILE_TYPES.Replace("*.", ""), ";")
            Me.cmbPictureType.Items.Clear()
            For Each str As String In vidStr
                Me.cmbPictureType.Items.Add(str)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs a search for the current media type. When criteria button 1 or 2 is checked and every
    ''' saved keyword carries the exclude tag, it temporarily flags all keywords as excluded and
    ''' switches to criteria 3 for the search. Afterwards it re-checks the user's button and flags
    ''' the keywords as added again.
    ''' </summary>
    Public Sub doContentSearch()
        Dim kdict As Dictionary(Of String, String)
        Dim crbtn As RadioButton
        Dim chkUndefined As Boolean = False
        Dim tagExists As Boolean = False
        Dim exclusiveSearch As Boolean = False 'can search by all tag excluded except one
        Select Case mediaType
            Case mediaTypes.movies
                If rbSearchCriteria1.Checked = True Or rbSearchCriteria2.Checked = True Or rbSearchCriteria3.Checked = True Then
                    If rbSearchCriteria1.Checked = True Then
                        crbtn = rbSearchCriteria1
                    ElseIf rbSearchCriteria2.Checked = True Then
                        crbtn = rbSearchCriteria2
                    ElseIf rbSearchCriteria3.Checked = True Then
                        exclusiveSearch = True
                        crbtn = rbSearchCriteria3
                    End If
                    ' chkUndefined, and with it kdict, is set only when one of the three criteria
                    ' buttons is checked; otherwise the keyword scan below is skipped.
                    chkUndefined = True
                    kdict = g_movieSearchKeywords
                End If

            Case mediaTypes.pictures
                If rbSearchPicCriteria1.Checked = True Or rbSearchPicCriteria2.Checked = True Or rbSearchPicCriteria3.Checked = True Then
                    If rbSearchPicCriteria1.Checked = True Then
                        crbtn = rbSearchPicCriteria1
                    ElseIf rbSearchPicCriteria2.Checked = True Then
                        crbtn = rbSearchPicCriteria2
                    ElseIf rbSearchPicCriteria3.Checked = True Then
                        exclusiveSearch = True
                        crbtn = rbSearchPicCriteria3
                    End If
                    chkUndefined = True
                    kdict = g_pictureSearchKeywords
                End If
        End Select
        ' In non-exclusive mode, tagExists ends True only if there is at least one keyword and
        ' every value contains EZFP_EXCLUDE_TAG; for example, the values {"a" & EZFP_EXCLUDE_TAG,
        ' "b"} reset it to False and stop at "b".
        If chkUndefined Then
            For Each kvp As KeyValuePair(Of String, String) In kdict
                If kvp.Value.Contains(EZFP_EXCLUDE_TAG) Then
                    tagExists = True
                Else
                    If exclusiveSearch = False Then
                        tagExists = False
                        Exit For
                    End If
                End If
            Next
        End If
        ' Exclusive mode (criteria 3) never takes the flagging path below, whatever the scan
        ' found.
        If exclusiveSearch = True Then tagExists = False
        If tagExists = True Then
            ' The sorted key list is used only for its count; doGlobalflagKeyword receives each
            ' index from 0 to Count-1, one call per keyword.
            Dim novueksl As List(Of String) = kdict.Keys.ToList
            novueksl.Sort()
            For i = 0 To novueksl.Count - 1
                doGlobalflagKeyword(globalFlagType.movieExcludeKywd, i)
            Next
            ' Checking criteria 3 makes the search below run in exclusive mode.
            If exclusiveSearch = False Then
                Select Case mediaType
                    Case mediaTypes.movies
                        rbSearchCriteria3.Checked = True
                    Case mediaTypes.pictures
                        rbSearchPicCriteria3.Checked = True
                End Select
            Else
                tagExists = False
            End If

        End If

        ' The search reads the radio-button and keyword-flag state set above, so this call must
        ' come after the flagging and before the restore.
        Call frmMain.performMediaSearch(False)

        ' Puts back the radio button the user had chosen and flags each keyword index as added,
        ' undoing the temporary exclusion.
        If tagExists Then
            crbtn.Checked = True
            Dim novueksl As List(Of String) = kdict.Keys.ToList
            novueksl.Sort()
            For i = 0 To novueksl.Count - 1
                doGlobalflagKeyword(globalFlagType.movieAddKeywrd, i)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Movies clear through frmMain's navigation with ClearCurrentFilter; pictures call
    ''' clearSearchFilters with all six flags False.
    ''' </summary>
    Public Sub doClearSearch()
        Select Case mediaType
            Case mediaTypes.movies
                Call frmMain.doMovieNavigate(doMediaNavigation.ClearCurrentFilter, "")
            Case mediaTypes.pictures
                Call clearSearchFilters(False, False, False, False, False, False)
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' On the first call, the first three tab pages of TabControl3 are moved into hdrTabPage(0..2).
    ''' Removing index 0 three times shifts each next page to the front, which leaves the control
    ''' empty. After that, each mode removes whatever page is showing and adds one stored page: 0
    ''' for video search, 1 for image search, 2 for both tag-group modes.
    ''' </summary>
    Public Sub initSearchOptions(ByVal i As Integer)
        ' An empty dictionary is passed to addToAssignedKeywords in both search modes.
        Dim pkeywords As System.Collections.Generic.Dictionary(Of String, String) = New System.Collections.Generic.Dictionary(Of String, String)
        Static initPage As Boolean
        If initPage = False Then
            initPage = True
            For idx = 0 To 2
                hdrTabPage(idx) = Me.TabControl3.TabPages(0)
                Me.TabControl3.TabPages.RemoveAt(0)
            Next
        End If
        ivw = i
        Call doShowMediaTagCategories(Me.wbTagCategories)
        ' Both default buttons are cleared; the search modes then set cbSearch through
        ' EnableDefaultButtons, and the tag-group modes leave none.
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Select Case Me.ivw
            Case itemViewerForms.PICCONTENTSEARCH
                Me.lblSearchTags.Text = "Search Tags"
                EnableDefaultButtons(Me.cbSearch, Nothing)
                ' After the first call at most one page is present, so removing index 0 drops the
                ' previous mode's page before the new one is added.
                If Me.TabControl3.TabPages.Count > 0 Then
                    Me.TabControl3.TabPages.RemoveAt(0)
                End If

                Me.TabControl3.TabPages.Add(hdrTabPage(1))
                ' Fills wbMediaInfo from g_pictureSearchKeywords for the picture-search mode.
                Call addToAssignedKeywords(g_pictureSearchKeywords, "EZFPUTIL", itemViewerForms.PICCONTENTSEARCH, False, pkeywords, Me.wbMediaInfo, False, False, False, False, True, True, False, -1, -1, False)
                Me.Text = "Image Search"
                Me.cbSearch.Visible = True
                Me.cbClear.Visible = True
                Me.cbApplyTagPreset.Visible = False
                Me.lblExactMatch.Visible = True

                Me.pnlTagOptions.Visible = True
                ' The union checkbox is checked only when the config value "picturesearchunion" is
                ' exactly "X"; any other value unchecks it.
                If getConfigValueByParam("picturesearchunion") = "X" Then
                    Me.chkPictureSearchUnion.Checked = True
                Else
                    Me.chkPictureSearchUnion.Checked = False
                End If
                Me.pnlTagOptionsMovies.Visible = False
                ' The hidden panel is undocked and the shown one docked Fill, so only the active
                ' option panel fills pnlTagOptions.
                Me.pnlTagOptionsMovies.Dock = System.Windows.Forms.DockStyle.None
                Me.pnlTagOptionsPictures.Visible = True
                Me.pnlTagOptionsPictures.Dock = System.Windows.Forms.DockStyle.Fill
                Me.pnlTagOptions.Height = setPnlTagOptionsHeight()
            Case itemViewerForms.VIDCONTENTSEARCH
                Me.lblSearchTags.Text = "Search Tags"
                EnableDefaultButtons(Me.cbSearch, Nothing)
                If Me.TabControl3.TabPages.Count > 0 Then
                    Me.TabControl3.TabPages.RemoveAt(0)
                End If

                Me.TabControl3.TabPages.Add(hdrTabPage(0))
                ' Same as the picture branch, but it uses g_movieSearchKeywords and the
                ' video-search page hdrTabPage(0).
                Call addToAssignedKeywords(g_movieSearchKeywords, "EZFPUTIL", itemViewerForms.VIDCONTENTSEARCH, False, pkeywords, Me.wbMediaInfo, False, False, False, False, True, True, False, -1, -1, False)
                Me.Text = "Video Search"
                Me.cbSearch.Visible = True
                Me.cbClear.Visible = True
                Me.cbApplyTagPreset.Visible = False
                Me.lblExactMatch.Visible = True
                Me.pnlTagOptions.Visible = True
                ' The movie union checkbox follows the config value "moviesearchunion" the same
                ' way: only "X" checks it.
                If getConfigValueByParam("moviesearchunion") = "X" Then
                    Me.chkMovieSearchUnion.Checked = True
                Else
                    Me.chkMovieSearchUnion.Checked = False
                End If
                Me.pnlTagOptionsPictures.Visible = False
                Me.pnlTagOptionsPictures.Dock = System.Windows.Forms.DockStyle.None
                Me.pnlTagOptionsMovies.Visible = True
                Me.pnlTagOptionsMovies.Dock = System.Windows.Forms.DockStyle.Fill
                Me.pnlTagOptions.Height = setPnlTagOptionsHeight()
            Case itemViewerForms.VIDCONTENTTAGPRESET
                Me.lblSearchTags.Text = "Tags"
                If Me.TabControl3.TabPages.Count > 0 Then
                    Me.TabControl3.TabPages.RemoveAt(0)
                End If

                Me.TabControl3.TabPages.Add(hdrTabPage(2))
                Me.Text = "Video Tag Groups"
                ' appendPreset must be set before the next two calls: initContentTagPresets exits
                ' at once while it is empty, and the loaders put it in front of the preset name.
                appendPreset = EZFP_VIDEO_TAG_GROUP
                ' Called with no arguments, these fill the preset list with nothing selected, and
                ' the loader clears the preset keywords and the browser list.
                Call initContentTagPresets()
                Call loadVidTagPreset()
                Me.cbSearch.Visible = False
                Me.cbClear.Visible = False
                ' The apply button shows only if frmMediaInfo is visible at the moment the mode is
                ' chosen; its visibility isn't updated later.
                If frmMediaInfo.Visible Then
                    Me.cbApplyTagPreset.Visible = True
                Else
                    Me.cbApplyTagPreset.Visible = False
                End If
                Me.lblExactMatch.Visible = False
                Me.pnlTagOptions.Visible = False
            Case itemViewerForms.PICCONTENTTAGPRESET
                Me.lblSearchTags.Text = "Tags"
                If Me.TabControl3.TabPages.Count > 0 Then
                    Me.TabControl3.TabPages.RemoveAt(0)
                End If

                ' Both tag-group modes share page hdrTabPage(2) and the same preset list; only
                ' appendPreset and the loader differ.
                Me.TabControl3.TabPages.Add(hdrTabPage(2))
                Me.Text = "Image Tag Groups"
                appendPreset = EZFP_IMAGE_TAG_GROUP
                Call initContentTagPresets()
                Call loadPicTagPreset()
                Me.cbSearch.Visible = False
                Me.cbClear.Visible = False
                If frmMediaInfo.Visible Then
                    Me.cbApplyTagPreset.Visible = True
                Else
                    Me.cbApplyTagPreset.Visible = False
                End If
                Me.lblExactMatch.Visible = False
                Me.pnlTagOptions.Visible = False
        End Select
        ' The configured colours are stored as hex without "#", so it is added before
        ' ColorTranslator.FromHtml parses them.
        Call doSetMyBackColor(ColorTranslator.FromHtml("#" & g_programColors.cPageBackcolor))
        Call doSetMyForeColor(ColorTranslator.FromHtml("#" & g_programColors.cPageFontColor))
        Call doResizeMe()
    End Sub

    Private Sub imgStarRating1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgStarRating1.Click
        ' The name minus its prefix gives "1", which is implicitly converted to the Integer index;
        ' renaming the control would break this.
        Call updateimgStarSearch(Replace(Me.imgStarRating1.Name, "imgStarRating", ""))
    End Sub
    Private Function setPnlTagOptionsHeight() As Integer
        ' The panel height comes from getDPIElementValue, so it scales with the display rather
        ' than being a fixed pixel count.
        Return CInt(getDPIElementValue(12, 32, ""))
    End Function

    ''' <summary>
    ''' Sets the stars and the rating in half-star steps out of 10. Stars before Index become full,
    ''' stars after it become off, and the clicked star cycles through Tag "0" (off), "1" (half) and
    ''' "2" (full). For example, clicking star 3 when it is off makes it half and the rating 5;
    ''' clicking again makes it full and the rating 6; a third click turns it off and the rating
    ''' becomes 4.
    ''' </summary>
    Public Sub updateimgStarSearch(ByVal Index As Integer)
        Dim pctBox As PictureBox
        Dim newRating As String = ""

        ' pctBox is chosen from the row for the current mediaType; the movie row and the picture
        ' row keep separate Tag states.
        For i As Integer = 1 To 5
            Select Case i
                Case 1
                    Select Case mediaType
                        Case mediaTypes.movies
                            pctBox = Me.imgStarRating1
                        Case mediaTypes.pictures
                            pctBox = Me.picimgStarRating1
                    End Select
                Case 2
                    Select Case mediaType
                        Case mediaTypes.movies
                            pctBox = Me.imgStarRating2
                        Case mediaTypes.pictures
                            pctBox = Me.picimgStarRating2
                    End Select
                Case 3
                    Select Case mediaType
                        Case mediaTypes.movies
                            pctBox = Me.imgStarRating3
                        Case mediaTypes.pictures
                            pctBox = Me.picimgStarRating3
                    End Select
                Case 4
                    Select Case mediaType
                        Case mediaTypes.movies
                            pctBox = Me.imgStarRating4
                        Case mediaTypes.pictures
                            pctBox = Me.picimgStarRating4
                    End Select
                Case 5
                    Select Case mediaType
                        Case mediaTypes.movies
                            pctBox = Me.imgStarRating5
                        Case mediaTypes.pictures
                            pctBox = Me.picimgStarRating5
                    End Select
            End Select
            If i < Index Then
                pctBox.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-on.png")
                pctBox.Tag = "2"
            ElseIf i = Index Then
                If pctBox.Tag = "0" Then

                    pctBox.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-half.png")
                    pctBox.Tag = "1"
                    ' newRating is a String, so the computed integer is stored in text form, for
                    ' example "5".
                    newRating = ((i * 2) - 1)
                ElseIf pctBox.Tag = "1" Then
                    pctBox.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-on.png")
                    pctBox.Tag = "2"
                    newRating = (i * 2)
                Else
                    pctBox.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
                    pctBox.Tag = "0"
                    newRating = ((i - 1) * 2)
                End If
            Else
                pctBox.Image = getIMGFromStream(LocalAppDataFolder & "\graphics\ostar-off.png")
                pctBox.Tag = "0"
            End If
        Next
        ' A rating of zero, reached by turning star 1 off, is stored as an empty string instead of
        ' "0".
        If newRating = "0" Then newRating = ""
        Select Case mediaType
            Case mediaTypes.movies
                VidSearchStarRating = newRating
                ' Clicking any star also checks the matching rating-filter checkbox, even when the
                ' rating has just become empty.
                Me.chkMovieRating.Checked = True
            Case mediaTypes.pictures
                PicSearchStarRating = newRating
                Me.chkPictureRating.Checked = True
        End Select
    End Sub

    Private Sub imgStarRating2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgStarRating2.Click
        Call updateimgStarSearch(Replace(Me.imgStarRating2.Name, "imgStarRating", ""))
    End Sub

    Private Sub imgStarRating3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgStarRating3.Click
        Call updateimgStarSearch(Replace(Me.imgStarRating3.Name, "imgStarRating", ""))
    End Sub

    Private Sub imgStarRating4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgStarRating4.Click
        Call updateimgStarSearch(Replace(Me.imgStarRating4.Name, "imgStarRating", ""))
    End Sub

    Private Sub picimgStarRating1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picimgStarRating1.Click
        Call updateimgStarSearch(Replace(Me.picimgStarRating1.Name, "picimgStarRating", ""))
    End Sub

    Private Sub picimgStarRating2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picimgStarRating2.Click
        Call updateimgStarSearch(Replace(Me.picimgStarRating2.Name, "picimgStarRating", ""))
    End Sub

    Private Sub picimgStarRating3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picimgStarRating3.Click
        Call updateimgStarSearch(Replace(Me.picimgStarRating3.Name, "picimgStarRating", ""))
    End Sub

    Private Sub picimgStarRating4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picimgStarRating4.Click
        Call updateimgStarSearch(Replace(Me.picimgStarRating4.Name, "picimgStarRating", ""))
    End Sub

    Private Sub RemoveAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllToolStripMenuItem.Click
        doRemoveKeywords()
    End Sub
    Private Sub doRemoveKeywords()
        ' After a Yes answer, rows of type combokeywords are deleted; movies delete keywords not
        ' starting with "{PIC}" and pictures delete those that do, so that prefix separates image
        ' keywords from video keywords in one table.
        If frmEZFPMessageBox.showEZFPMsgBox("Remove all saved " & IIf(mediaType = mediaTypes.movies, "Video", "Image") & " keywords?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            Select Case mediaType
                Case mediaTypes.movies
                    ExecSQL("DELETE keyword where type = {0} AND keyword not like {1}", mediaTypes.combokeywords, "{PIC}%")
                Case mediaTypes.pictures
                    ExecSQL("DELETE keyword where type = {0} AND keyword like {1}", mediaTypes.combokeywords, "{PIC}%")
            End Select
            ' The keyword search list is reloaded so it no longer shows the deleted rows.
            Call loadKeywordSearch()
        End If
    End Sub

#Region "Picture Tag Preset Routines"

    ''' <summary>
    ''' Each call first clears the current preset name, g_picturePresetKeywords and the browser's
    ''' assignedkeywords element. A preset is loaded only for a real name, not empty and not
    ''' "[new]". Its stored key is appendPreset followed by the trimmed name, read with type
    ''' combokeywords.
    ''' </summary>
    Private Sub loadPicTagPreset(Optional ByVal presetName As String = "")
        currentContentTagPreset = ""
        g_picturePresetKeywords.Clear()
        execJSScript(wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = ''")
        If presetName <> "" And presetName <> "[new]" Then
            currentContentTagPreset = presetName
            Dim idxd As String = appendPreset & Trim(presetName)
            Call loadAssignedKeywords(idxd, g_picturePresetKeywords, searchCrit, Me.wbMediaInfo, mediaTypes.combokeywords, False, False, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Works like loadPicTagPreset, but it fills g_moviePresetKeywords and reads with type
    ''' moviedetails.
    ''' </summary>
    Private Sub loadVidTagPreset(Optional ByVal presetName As String = "")
        currentContentTagPreset = ""
        g_moviePresetKeywords.Clear()
        execJSScript(wbMediaInfo, "document.getElementById('assignedkeywords').innerHTML = ''")
        If presetName <> "" And presetName <> "[new]" Then
            currentContentTagPreset = presetName
            Dim idxd As String = appendPreset & Trim(presetName)
            Call loadAssignedKeywords(idxd, g_moviePresetKeywords, searchCrit, Me.wbMediaInfo, mediaTypes.moviedetails, False, False, "", False)
        End If
    End Sub

    Private Sub initContentTagPresets(Optional ByVal selectpreset As String = "")
        ' With no prefix set there is nothing to query, and the list is left as it is.
        If appendPreset = vbNullString Then Exit Sub
        Dim presetVal As String = ""
        currentContentTagPreset = selectpreset
        ' Keywords starting with the prefix are fetched in ascending order with duplicates
        ' removed; the prefix is stripped before each name is listed.
        Dim presetList As List(Of String) = (From c As String In db.ExecuteStoreQuery(Of String)("SELECT keyword FROM keyword WHERE keyword like {0} ORDER BY keyword ASC", appendPreset & "%")).Distinct.ToList

        Me.lstPicTagPresets.Items.Clear()
        For Each combos As String In presetList
            presetVal = Replace(combos, appendPreset, "")
            Me.lstPicTagPresets.Items.Add(presetVal)
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, which loads that preset; the loader
        ' resets currentContentTagPreset and then sets it back to the same name.
        If selectpreset <> "" Then
            For j = 0 To Me.lstPicTagPresets.Items.Count - 1
                If Me.lstPicTagPresets.Items(j) = selectpreset Then
                    Me.lstPicTagPresets.SelectedIndex = j
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub lstPicTagPresets_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstPicTagPresets.SelectedIndexChanged
        ' The index is -1 when nothing is selected, for example right after Items.Clear in
        ' initContentTagPresets.
        If Me.lstPicTagPresets.SelectedIndex <= -1 Then Exit Sub
        ' One list serves both tag-group modes, so appendPreset decides which loader and keyword
        ' dictionary to use.
        If appendPreset = EZFP_VIDEO_TAG_GROUP Then
            Call loadVidTagPreset(Me.lstPicTagPresets.Items(Me.lstPicTagPresets.SelectedIndex))
        Else
            Call loadPicTagPreset(Me.lstPicTagPresets.Items(Me.lstPicTagPresets.SelectedIndex))
        End If

    End Sub

#End Region

#Region "Picture Keyword Preset Routines"
    Private Sub cbDeletePicTagPreset_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteTagGroup.Click
        Call deletePreset()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. Close goes through VideoSearch_FormClosing, which
    ''' cancels the close unless the application is exiting.
    ''' </summary>
    Private Sub cbCloseDialog_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler also has no Handles clause. Reloading the preset list with no argument leaves
    ''' no preset selected.
    ''' </summary>
    Private Sub wbPicTagPreset_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Call initContentTagPresets()
    End Sub

#End Region

#Region "Scripting Methods"

    ''' <summary>
    ''' Passes index 5 from the control name, as the other star handlers do.
    ''' </summary>
    Private Sub imgStarRating5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgStarRating5.Click
        Call updateimgStarSearch(Replace(Me.imgStarRating5.Name, "imgStarRating", ""))
    End Sub

    Private Sub picimgStarRating5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picimgStarRating5.Click
        Call updateimgStarSearch(Replace(Me.picimgStarRating5.Name, "picimgStarRating", ""))
    End Sub

#End Region

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        ' The clicked menu item is passed on as sender so handleInputOptionsMenu can tell which
        ' action was chosen.
        handleInputOptionsMenu(sender)
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        handleInputOptionsMenu(sender)
    End Sub

End Class
