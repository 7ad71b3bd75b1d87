' Provides one modal dialog that edits several kinds of user lists: playlists, saved video or
' picture searches, slideshows, quick-access image folders, tag category presets and description
' highlight words. It also has panels for quick search, custom player and tag image settings.
' initMe stores the requested type in meType, hides every list and panel, shows and loads the ones
' for that type, sizes the window and opens it with ShowDialog. The Add, Rename, Delete and Reset
' handlers branch on the same meType, write to database tables, My.Settings or config values, and
' then reload the visible list. The form clears the player's topmost state on load and restores it
' on close, and initMe's keyboard-shortcut bypass flag is cleared again on close.
Imports System.IO

Public Class frmEZFPEditSettings

    ''' <summary>
    ''' Type chosen by initMe, which every button handler branches on: 1 playlists, 2 video
    ''' searches, 3 picture searches, 4 slideshows, 7 quick search, 8 custom player, 9 tag image, 10
    ''' quick access folders, 11 tag category presets, 12 description highlight.
    ''' </summary>
    Dim meType As Integer
    ''' <summary>
    ''' Window size recorded at FormClosing. Zero means this instance has not closed yet, so initMe
    ''' falls back to its default size.
    ''' </summary>
    Dim myWidth As Integer = 0
    Dim myHeight As Integer = 0

    ''' <summary>typ of initMe: 4 the slideshows.</summary>
    Public Enum cEZ_edit_settings
        ss_menu = 4
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Records the size before the form goes away so the next initMe on this instance reopens at
    ''' the same size. It also undoes the two settings made on the way in: the player's topmost
    ''' state and the shortcut bypass set by initMe.
    ''' </summary>
    Private Sub frmEZFPEditSettings_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        myWidth = Me.Width
        myHeight = Me.Height
        doToggleTopMostV3Player(True)
        g_bypassKeyboardShortcuts = False
    End Sub

    ''' <summary>
    ''' Turns the player's topmost state off, which FormClosing turns back on, and then calls
    ''' recolorMe.
    ''' </summary>
    Private Sub frmEZFPEditSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        doToggleTopMostV3Player(False)
        recolorMe()
    End Sub

    ''' <summary>
    ''' Add acts only for type 12, the only type for which initMe shows pnlAdd. A blank entry after
    ''' trimming is ignored, as is one already in the list by Items.Contains. Otherwise
    ''' saveDescriptionHighlight appends it with commas removed.
    ''' </summary>
    Private Sub cbAdd_Click(sender As Object, e As EventArgs) Handles cbAdd.Click
        Select Case meType
            Case 12
                Dim words As String = frmEZFPMessageBox.showEZFPInputBox("Enter a new word to highlight:", "RenreTec", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
                words = words.Trim
                If words.Length > 0 AndAlso Not lstDescriptionHighlight.Items.Contains(words) Then
                    saveDescriptionHighlight(False, words, "")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reset acts only for type 12. The old value goes to showDebugMsg before it is overwritten
    ''' with the defaults constant, saved, and reloaded into the list.
    ''' </summary>
    Private Sub cbReset_Click(sender As Object, e As EventArgs) Handles cbReset.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Reset back to default?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            Select Case meType
                Case 12
                    showDebugMsg(My.Settings.DescriptionHighlight)
                    My.Settings.DescriptionHighlight = EZFP_DESCRIPTION_HIGHLIGHT_DEFAULTS
                    My.Settings.Save()
                    initDescriptionHighlight()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each type renames in its own store, and the list is reloaded afterwards whether or not the
    ''' rename went through.
    ''' </summary>
    Private Sub cbRename_Click(sender As Object, e As EventArgs) Handles cbRename.Click
        Select Case meType
            Case 1
                If lstPlaylists.SelectedIndex > -1 Then
                    Dim sname As String = lstPlaylists.Items(lstPlaylists.SelectedIndex).ToString
                    Dim newname As String = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this playlist:", "RenreTec", sname, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
                    ' Quotes and the characters stripInvalidChars removes are dropped before the
                    ' name is checked. A name that becomes blank is ignored.
                    newname = newname.Replace(ControlChars.Quote, "")
                    newname = stripInvalidChars(newname, False)
                    If Trim(newname) <> "" Then
                        Dim newexists As Boolean = False
                        For Each li In lstPlaylists.Items
                            If li.ToString = Trim(newname) Then
                                newexists = True
                                Exit For
                            End If
                        Next
                        If Not newexists Then
                            ' Every videoplaylists row carrying the old description is updated, so
                            ' the whole playlist moves to the new name at once. If the name
                            ' matches an existing entry by the = operator, a message is shown
                            ' instead.
                            ExecSQL("UPDATE videoplaylists SET description = {0} WHERE description = {1}", Trim(newname), sname)
                        Else
                            frmEZFPMessageBox.showEZFPMsgBox("Playlist '" & newname & "' already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                        End If
                    End If
                    ' The open playlist page is regenerated only when a playlist is being shown.
                    initMyPlayList()
                    If bShowingPlaylist Then
                        frmMain.doGenerateVideoPlaylistPage(currentplaylist, 1)
                    End If
                End If
            Case 2, 3
                If lstSearches.SelectedIndex > -1 Then
                    Dim newname As String = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this saved search:", "RenreTec", CStr(lstSearches.Items(lstSearches.SelectedIndex)), MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
                    newname = stripInvalidChars(newname, False)
                    If Trim(newname) <> "" Then
                        ' A name another search of the marker already has (the database compares
                        ' without case) is refused: the two searches' rows would merge, and one
                        ' search_settings row, keyed by the first row's ID, would be orphaned.
                        Dim marker As String = CStr(IIf(mediaType = mediaTypes.movies, "{EZFPSEARCHVIDS}", "{EZFPSEARCHPICS}"))
                        Dim sname As String = CStr(lstSearches.Items(lstSearches.SelectedIndex))
                        Dim nname As String = Trim(newname)
                        ' The duplicate check is skipped when the new name differs from the old
                        ' only by case. For example, renaming "cats" to "Cats" goes straight to
                        ' the UPDATE, because the only match would be the search's own rows.
                        If Not String.Equals(nname, sname, StringComparison.OrdinalIgnoreCase) AndAlso (From recset In db.searchcriteria Where recset.movie = marker AndAlso recset.category = nname).Count > 0 Then
                            frmEZFPMessageBox.showEZFPMsgBox("Search <b>'" & nname & "'</b> already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                        Else
                            ' One UPDATE renames every searchcriteria row that belongs to the
                            ' search under this marker.
                            ExecSQL("UPDATE searchcriteria SET category = {0} WHERE movie = {1} AND category = {2}", nname, marker, sname)
                        End If
                    End If
                    initMySearches(CStr(IIf(mediaType = mediaTypes.movies, "{EZFPSEARCHVIDS}", "{EZFPSEARCHPICS}")))
                    ' The search list and the web search menu are both rebuilt so they show the
                    ' new name.
                    rebuildWebSearchMenu(False)
                End If
            Case 4
                If lstSlideshows.SelectedIndex > -1 Then
                    ' Slideshow renaming is handed to frmSettings.renameSlideshow with the
                    ' selected name.
                    frmSettings.renameSlideshow(lstSlideshows.Items(lstSlideshows.SelectedIndex).ToString)
                End If
            Case 12
                If lstDescriptionHighlight.SelectedIndex > -1 Then
                    Dim word As String = lstDescriptionHighlight.Items(lstDescriptionHighlight.SelectedIndex).ToString
                    Dim newword As String = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this item:", "RenreTec", word, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
                    ' saveDescriptionHighlight drops the old word by name and appends the new one.
                    ' The reload then re-sorts the list, so the renamed word may change position.
                    If newword.Length > 0 And Not newword.Equals(word) AndAlso Not lstDescriptionHighlight.Items.Contains(newword) Then
                        saveDescriptionHighlight(False, newword, word)
                    End If
                End If
        End Select
    End Sub

    Private Sub cbDelete_Click(sender As Object, e As EventArgs) Handles cbDelete.Click
        ' Picks the list and the plural label for the confirmation. Types 2, 3 and 11 all use
        ' lstSearches, and any type without a list (7, 8, 9) returns here.
        Dim ct As ListBox
        Dim thetype As String = "items"
        Select Case meType
            Case 1
                ct = lstPlaylists
                thetype = "playlists"
            Case 2, 3
                ct = lstSearches
                thetype = "saved searches"
            Case 4
                ct = lstSlideshows
                thetype = "slideshows"
            Case 10
                ct = lstQuickAccessImageFolders
                thetype = "folders from quick access"
            Case 11
                ct = lstSearches
                thetype = "tag category presets"
            Case 12
                ct = lstDescriptionHighlight
                thetype = "items"
            Case Else
                Return
        End Select
        If ct.SelectedItems.Count > 0 Then
            ' With one item selected, the prompt names it. With several, it counts them; for
            ' example, three selected slideshows give "Delete these 3 slideshows?".
            Dim msg As String = If(ct.SelectedItems.Count = 1,
                                   "Delete <b>" & ct.Items(ct.SelectedIndex).ToString & "</b>?",
                                   "Delete these " & ct.SelectedItems.Count & " " & thetype & "?")
            If frmEZFPMessageBox.showEZFPMsgBox(msg, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                Select Case meType
                    Case 1
                        ' Each selected playlist name deletes all its rows. If a playlist is on
                        ' screen, the main view is sent to doMovieNavigate(13, "").
                        For Each sname In ct.SelectedItems
                            ExecSQL("DELETE videoplaylists WHERE description = {0}", sname)
                        Next
                        initMyPlayList()
                        If bShowingPlaylist Then
                            frmMain.doMovieNavigate(13, "")
                        End If
                    Case 2, 3
                        ' For each search, the search_settings ID is looked up before the
                        ' searchcriteria rows are deleted. That ID is keyed by the search's
                        ' criteria rows, so after they are gone it could no longer be found. A
                        ' mediaType that is neither movies nor pictures deletes nothing.
                        For Each srch In ct.SelectedItems
                            Dim i As Integer = 0
                            Select Case mediaType
                                Case mediaTypes.movies
                                    i = getSearchSettingsID("{EZFPSEARCHVIDS}", srch)
                                    ExecSQL("DELETE search_settings WHERE ID = {0}", i)
                                    ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1}", "{EZFPSEARCHVIDS}", srch)
                                Case mediaTypes.pictures
                                    i = getSearchSettingsID("{EZFPSEARCHPICS}", srch)
                                    ExecSQL("DELETE search_settings WHERE ID = {0}", i)
                                    ExecSQL("DELETE searchcriteria WHERE movie = {0} AND category = {1}", "{EZFPSEARCHPICS}", srch)
                            End Select
                        Next
                        initMySearches(CStr(IIf(mediaType = mediaTypes.movies, "{EZFPSEARCHVIDS}", "{EZFPSEARCHPICS}")))
                        rebuildWebSearchMenu(False)
                    Case 4
                        For Each sname In ct.SelectedItems
                            ExecSQL("DELETE Slideshow WHERE name1 = {0}", sname)
                        Next
                        buildSlideshowMenu(Nothing, False, 0, 0, True)
                    Case 10
                        ' The global ezfpQuickAccessImageFolder carries each selected folder into
                        ' doToggleQuickAccessImageFolder, one folder per call. The list is then
                        ' rebuilt from ezfpQuickAccessImageFolders.
                        For Each sname In ct.SelectedItems
                            ezfpQuickAccessImageFolder = sname.ToString
                            frmMain.doToggleQuickAccessImageFolder(False)
                        Next
                        loadQuickAccessFolders()
                    Case 11
                        ' Rebuilds the comma-separated preset string, keeping every entry except
                        ' "Preset: " entries whose name is selected. Entries without that prefix
                        ' are always kept. For example, "A,Preset: X,Preset: Y" with X selected
                        ' becomes "A,Preset: Y", which is then persisted and reloaded.
                        Dim ts() As String = Split(EZFP_TAGCATEGORY_PRESETS, ",")
                        Dim ok As Boolean = True
                        EZFP_TAGCATEGORY_PRESETS = ""
                        For Each t In ts
                            ok = True
                            If t.StartsWith("Preset: ") Then
                                For Each sname In ct.SelectedItems
                                    If t.Equals("Preset: " & sname.ToString) Then
                                        ok = False
                                        Exit For
                                    End If
                                Next
                            End If
                            If ok Then
                                If EZFP_TAGCATEGORY_PRESETS.Length > 0 Then
                                    EZFP_TAGCATEGORY_PRESETS += ","
                                End If
                                EZFP_TAGCATEGORY_PRESETS += t.ToString
                            End If
                        Next
                        setConfigValueByParam("EZFP_TAGCATEGORY_PRESETS", EZFP_TAGCATEGORY_PRESETS, Nothing, False, False)
                        initTagCategoryPresets()
                    Case 12
                        ' Rewrites the setting without the selected rows.
                        saveDescriptionHighlight(True, "", "")
                End Select
            End If
        End If
    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The order matters here: reset all lists and panels, then do the type-specific setup, then
    ''' dock the matching panel, size the form, and show it. ShowDialog blocks until the form
    ''' closes. Its owner is frmSettings if that is visible, otherwise frmMaxPic if visible,
    ''' otherwise frmMain.
    ''' </summary>
    Public Sub initMe(ByVal typ As Integer, Optional extraData As String = "")
        meType = typ
        g_bypassKeyboardShortcuts = True
        pnlMenuSettings.Visible = False
        pnlQuickSearchSettings.Visible = False
        pnlCustomVideoSettings.Visible = False
        lstPlaylists.SelectionMode = SelectionMode.MultiExtended
        lstSearches.SelectionMode = SelectionMode.MultiExtended
        lstSlideshows.SelectionMode = SelectionMode.MultiExtended
        lstQuickAccessImageFolders.SelectionMode = SelectionMode.MultiExtended
        lstDescriptionHighlight.SelectionMode = SelectionMode.MultiExtended
        pnlAdd.Visible = False
        pnlReset.Visible = False
        lstPlaylists.Visible = False
        lstDescriptionHighlight.Visible = False
        lstSearches.Visible = False
        lstSlideshows.Visible = False
        lstQuickAccessImageFolders.Visible = False
        cbRename.Enabled = True
        Select Case meType
            Case 1 'playlists
                lstPlaylists.Visible = True
                Me.Text = "Playlists"
                cbDelete.Visible = True
                cbRename.Visible = True
            Case 2 'vid searches
                Me.Text = "Saved Searches"
                lstSearches.Visible = True
                cbDelete.Visible = True
                cbRename.Visible = True
                initMySearches("{EZFPSEARCHVIDS}")
            Case 3 'pic searches
                Me.Text = "Saved Searches"
                lstSearches.Visible = True
                cbDelete.Visible = True
                cbRename.Visible = True
                initMySearches("{EZFPSEARCHPICS}")
            Case 4 'slideshows
                Me.Text = "Slideshows"
                lstSlideshows.Visible = True
                cbDelete.Visible = True
                cbRename.Visible = True
            Case 8 'custom player
                Me.Text = "Custom Player Settings"
            Case 9 'add tag image
                Me.Text = "Edit Tag Image"
                ' For type 9, extraData must hold at least two UDELIM-separated parts: the
                ' category first, then the value.
                lblTagCategory.Text = Split(extraData, UDELIM)(0)
                lblTagValue.Text = Split(extraData, UDELIM)(1)
                picTagImage.BackColor = Color.White
                picTagImage.Image = Nothing
                If Directory.Exists(LocalAppDataFolder & "\" & lblTagCategory.Text) Then
                    ' Dir returns only the first jpg in the category folder whose name starts with
                    ' the value, or an empty string when there is none. In that case no image is
                    ' loaded and the box stays white.
                    Dim i As String = Dir(LocalAppDataFolder & "\" & lblTagCategory.Text & "\" & lblTagValue.Text & "*.jpg")
                    If i.Trim.Length > 0 Then
                        picboximagefromstream(LocalAppDataFolder & "\" & lblTagCategory.Text & "\" & i, picTagImage.Image)
                    End If
                End If
            Case 10 'quick access image folders
                loadQuickAccessFolders()
                lstQuickAccessImageFolders.Visible = True
                Me.Text = "Quick Access"
                cbDelete.Visible = True
                cbRename.Enabled = False
            Case 11 'tag category presets
                Me.Text = "Tag Category Presets"
                lstSearches.Visible = True
                cbDelete.Visible = True
                cbRename.Visible = True
                cbRename.Enabled = False
                initTagCategoryPresets()
            Case 12 'description text highlight
                Me.Text = "Description Text Highlight"
                lstDescriptionHighlight.Visible = True
                cbDelete.Visible = True
                cbRename.Visible = True
                cbRename.Enabled = True
                pnlReset.Visible = True
                pnlAdd.Visible = True
                pnlAdd.SendToBack()
                pnlReset.BringToFront()
                initDescriptionHighlight()
        End Select
        Select Case meType
            ' "Is < 7" covers types 1 to 4, and 10 to 12 share the same list panel. Type 7 has no
            ' branch in the Select above and only gets its panel here.
            Case Is < 7, 10, 11, 12 'playlists, searches, slideshows
                pnlMenuSettings.Dock = DockStyle.Fill
                pnlMenuSettings.Visible = True
                pnlMenuSettings.BringToFront()
            Case 7 'quick search settings
                pnlQuickSearchSettings.Dock = DockStyle.Fill
                pnlQuickSearchSettings.BringToFront()
                pnlQuickSearchSettings.Visible = True
            Case 8 'custom player
                pnlCustomVideoSettings.Dock = DockStyle.Fill
                pnlCustomVideoSettings.BringToFront()
                pnlCustomVideoSettings.Visible = True
            Case 9 'add tag image
                pnlAddTagImage.Dock = DockStyle.Fill
                pnlAddTagImage.BringToFront()
                pnlAddTagImage.Visible = True
        End Select
        ' The first open of this instance uses 350 by 450 plus getDPIElementValue(7, 0, ""). For
        ' example, a return of 50 gives a height of 400 and a width of 500. Later opens reuse the
        ' size recorded at FormClosing.
        If myHeight > 0 Then
            Me.Height = myHeight
        Else
            Me.Height = 350
            Me.Height += getDPIElementValue(7, 0, "")
        End If
        If myWidth > 0 Then
            Me.Width = myWidth
        Else
            Me.Width = 450
            Me.Width += getDPIElementValue(7, 0, "")
        End If
        Dim thisform As Object
        If Not frmSettings.Visible Then
            If frmMaxPic.Visible = False Then
                thisform = frmMain
            Else
                thisform = frmMaxPic
            End If
        Else
            thisform = frmSettings
        End If
        ShowDialog(thisform)
    End Sub

    ''' <summary>
    ''' Shows the Value of each entry in ezfpQuickAccessImageFolders. A Nothing or empty collection
    ''' leaves the list empty.
    ''' </summary>
    Private Sub loadQuickAccessFolders()
        lstQuickAccessImageFolders.Items.Clear()
        If Not IsNothing(ezfpQuickAccessImageFolders) AndAlso ezfpQuickAccessImageFolders.Count > 0 Then
            For Each i In ezfpQuickAccessImageFolders
                lstQuickAccessImageFolders.Items.Add(i.Value)
            Next
        End If
    End Sub

    Private Sub initMyPlayList()
        ' Reloading the playlist list is delegated to frmMain.InitPlaylists.
        frmMain.InitPlaylists()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole comma-separated setting from the list. If deleteSelected is true,
    ''' selected rows are skipped and deleteByName is ignored; otherwise the row equal to
    ''' deleteByName is skipped. Commas are stripped from each word so the separator stays
    ''' unambiguous, and addnew goes at the end. For example, list a, b, c with deleteByName "b" and
    ''' addnew "d" saves "a,c,d".
    ''' </summary>
    Private Sub saveDescriptionHighlight(Optional deleteSelected As Boolean = False, Optional addnew As String = "", Optional deleteByName As String = "")
        Dim s As String = ""
        Dim p As Boolean
        For x = 0 To lstDescriptionHighlight.Items.Count - 1
            p = True
            If deleteSelected Then
                If lstDescriptionHighlight.GetSelected(x) Then
                    p = False
                End If
            Else
                If deleteByName.Length > 0 AndAlso deleteByName.Equals(lstDescriptionHighlight.Items(x).ToString) Then
                    p = False
                End If
            End If
            If p Then
                If s.Length > 0 Then
                    s += ","
                End If
                s += lstDescriptionHighlight.Items(x).ToString.Replace(",", "").Trim
            End If
        Next
        If addnew.Length > 0 Then
            If s.Length > 0 Then
                s += ","
            End If
            s += addnew.Replace(",", "").Trim
        End If
        My.Settings.DescriptionHighlight = s.Trim
        My.Settings.Save()
        initDescriptionHighlight()
    End Sub

    Private Sub initDescriptionHighlight()
        lstDescriptionHighlight.Items.Clear()
        ' VB Split of an empty string returns one empty element, so an empty setting shows one
        ' blank row. The words are sorted before display, so list order never reflects the order
        ' they are saved in.
        Dim words = Split(My.Settings.DescriptionHighlight, ",").ToList()
        words.Sort()
        For Each item In words
            lstDescriptionHighlight.Items.Add(item.Trim)
        Next
    End Sub

    Private Sub initTagCategoryPresets()
        ' Only entries starting with "Preset: " are shown, with that text removed and the rest
        ' trimmed. The delete handler matches on exactly these names.
        Dim ts() As String = Split(EZFP_TAGCATEGORY_PRESETS, ",")
        lstSearches.Items.Clear()
        For Each t In ts
            If t.StartsWith("Preset: ") Then
                lstSearches.Items.Add(t.Replace("Preset: ", "").Trim)
            End If
        Next
    End Sub

    Private Sub initMySearches(ByVal stype As String)
        ' The list is cleared first, so when g_bObjectSetError is set it stays empty rather than
        ' showing stale entries.
        lstSearches.Items.Clear()
        Dim cnt As Integer = 0

        If g_bObjectSetError Then Return
        ' The last-search placeholder categories are excluded. Distinct gives one row per search,
        ' since a search spans several searchcriteria rows.
        Dim srches = (From recset In db.searchcriteria
                      Where recset.movie = stype AndAlso recset.category <> "{EZFPLASTVIDSEARCH}" AndAlso recset.category <> "{EZFPLASTPICSEARCH}"
                      Order By recset.category
                      Select recset.category).Distinct
        For Each rs In srches
            lstSearches.Items.Add(rs)
            cnt += 1
        Next
    End Sub

    Private Sub cbChooseMediaPlayerPath_Click(sender As System.Object, e As EventArgs) Handles cbChooseMediaPlayerPath.Click
        ' An empty path from the selector leaves the fields unchanged, and an already registered
        ' player is refused. Otherwise the path is filled in, and the name comes from the
        ' executable's ldescription.
        Dim newPath As String = frmSettings.doSelectCustomMediaPlayer()
        If newPath.Length > 0 Then
            If doesCustomPlayerExist(newPath) Then
                frmEZFPMessageBox.showEZFPMsgBox("This media player already exists", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Else
                txtPath.Text = newPath
                Dim finfo As FileExeInfo = getExeFileInfo(newPath)
                txtMediaPlayerName.Text = finfo.ldescription
            End If
        End If
    End Sub

    Private Sub cmboEZFPQuickSearchOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboEZFPQuickSearchOption.SelectedIndexChanged

    End Sub

    Private Sub cbSelectTagImage_Click(sender As Object, e As EventArgs) Handles cbSelectTagImage.Click
        SelectTagImageDialog.Title = "Select tag image"
        If SelectTagImageDialog.ShowDialog = DialogResult.OK Then
            If SelectTagImageDialog.FileName.Trim.Length > 0 Then

            End If
        End If
    End Sub

    ''' <summary>
    ''' doFadeOutForm runs on every visibility change, both when the form is shown and when it is
    ''' hidden.
    ''' </summary>
    Private Sub frmEZFPEditSettings_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub
End Class
