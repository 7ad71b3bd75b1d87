' Creates, renames and lists tag groups and tag categories for the video and image search panels,
' and refreshes the checked folder and category lists. Shared state drives the work: appendPreset
' selects video or image mode and is put in front of every stored group name, and
' currentContentTagPreset holds the selected group. After a group changes in the database,
' handlers call initContentTagPresets and then loadVidTagPreset or loadPicTagPreset, and set a
' changed flag on frmMain.g_TagMenuStrip. The add-category drop-down is rebuilt from searchCrit
' and the preset list each time it opens.
Imports System.ComponentModel

Partial Public Class VideoSearch
    Inherits EZFPManagedContainer

    Private Sub picAddTagCategory_Paint(sender As Object, e As PaintEventArgs) Handles picAddTagCategory.Paint
        ' Painting is handed to the shared option-button painter with the add-category icon.
        doPaintTagSettingsOptionButtons(e, picAddTagCategory, My.Resources.ezfp_tag_category_add)
    End Sub

    Private Sub cbNewTagGroup_Click(sender As Object, e As EventArgs) Handles cbNewTagGroup.Click
        Dim newCatName As String
        Dim found As Boolean
        Dim fpIndex As Integer
        ' IIf picks the word "Video" or "Image" for the prompt by comparing appendPreset with
        ' EZFP_VIDEO_TAG_GROUP.
        newCatName = frmEZFPMessageBox.showEZFPInputBox("Enter a name for this " & IIf(appendPreset = EZFP_VIDEO_TAG_GROUP, "Video", "Image") & " tag group", "EazyFlixPix", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        ' The input is passed through formatTag and trimmed, so a blank or whitespace-only entry
        ' ends the handler without a change.
        newCatName = Trim(formatTag(newCatName, False))
        If (Trim(newCatName).Length > 0) Then
            found = False
            ' Duplicates are found case-insensitively against the names in lstPicTagPresets, so
            ' "holiday" is refused when "Holiday" already exists.
            For fpIndex = 0 To lstPicTagPresets.Items.Count - 1
                If String.Compare(lstPicTagPresets.Items(fpIndex).ToString(), newCatName, True) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found = True Then
                frmEZFPMessageBox.showEZFPMsgBox("Tag Group '" & newCatName & "' already exists", MsgBoxStyle.Information + 0, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            End If
            currentContentTagPreset = newCatName
            If (appendPreset = EZFP_VIDEO_TAG_GROUP) Then
                g_moviePresetKeywords.Clear()
                g_moviePresetKeywords.Add("", "")
                ' The group is stored as a keyword record named appendPreset followed by the
                ' trimmed name, with a keyword set holding one empty entry, so a new group starts
                ' with no tags.
                updateKeywordContent(appendPreset & Trim(currentContentTagPreset), g_moviePresetKeywords, mediaTypes.moviepreset, -1, False, "", -1, False)
                ' The preset list is rebuilt with the new name passed in, and only then is that
                ' group loaded into the editor.
                initContentTagPresets(currentContentTagPreset)
                loadVidTagPreset(currentContentTagPreset)
                ' The flag marks video tag groups as changed for the tag menu strip; the image
                ' branch sets the matching image flag.
                frmMain.g_TagMenuStrip.videoTagGroupsChanged = True
            Else
                g_picturePresetKeywords.Clear()
                g_picturePresetKeywords.Add("", "")
                updateKeywordContent(appendPreset & Trim(currentContentTagPreset), g_picturePresetKeywords, mediaTypes.picturepreset, -1, False, "", -1, False)
                initContentTagPresets(currentContentTagPreset)
                loadPicTagPreset(currentContentTagPreset)
                frmMain.g_TagMenuStrip.imageTagGroupsChanged = True
            End If
        End If
    End Sub

    Private Sub cbRenameTagGroup_Click(sender As Object, e As EventArgs) Handles cbRenameTagGroup.Click
        Dim newCatName As String
        Dim found As Boolean
        Dim fpIndex As Integer
        ' Renaming needs a real selection: an empty name or the "[new]" placeholder does nothing.
        If (currentContentTagPreset <> "" And currentContentTagPreset <> "[new]") Then
            newCatName = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this tag group:", "", currentContentTagPreset, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
            newCatName = Trim(formatTag(newCatName, False))
            ' Equals is case-sensitive, so an identical name is skipped while a change of case
            ' alone, such as "holiday" to "Holiday", goes ahead.
            If (Trim(newCatName).Length > 0 And Not (newCatName.Equals(currentContentTagPreset))) Then
                found = False
                For fpIndex = 0 To lstPicTagPresets.Items.Count - 1
                    ' This comparison is case-insensitive, like the one used when creating a
                    ' group. The group being renamed is skipped, so a change of case alone is
                    ' still allowed.
                    If String.Compare(lstPicTagPresets.Items(fpIndex).ToString(), newCatName, True) = 0 AndAlso lstPicTagPresets.Items(fpIndex).ToString() <> currentContentTagPreset Then
                        found = True
                        Exit For
                    End If
                Next
                If found = True Then
                    frmEZFPMessageBox.showEZFPMsgBox("Tag Group '" & newCatName & "' already exists", MsgBoxStyle.Information + 0, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    Exit Sub
                End If
                ' For the query, currentContentTagPreset briefly holds the stored form (prefix
                ' plus name), because keyword1 keeps the prefixed name.
                currentContentTagPreset = String.Concat(appendPreset, Trim(currentContentTagPreset))
                Dim rsrch As IQueryable(Of keyword)
                If (appendPreset = EZFP_VIDEO_TAG_GROUP) Then
                    ' Only records of the matching preset type are picked, so a video and an image
                    ' group with the same name stay apart.
                    rsrch = (From recset In db.keyword Where recset.keyword1 = currentContentTagPreset And recset.type = mediaTypes.moviepreset)
                Else
                    rsrch = (From recset In db.keyword Where recset.keyword1 = currentContentTagPreset And recset.type = mediaTypes.picturepreset)
                End If
                If rsrch.Count > 0 Then
                    ' Each matching record gets the prefixed new name and is saved at once.
                    For Each k In rsrch
                        k.keyword1 = appendPreset & Trim(newCatName)
                        db.SaveChanges()
                    Next
                End If
                rsrch = Nothing
                If (appendPreset = EZFP_VIDEO_TAG_GROUP) Then
                    frmMain.g_TagMenuStrip.videoTagGroupsChanged = True
                Else
                    frmMain.g_TagMenuStrip.imageTagGroupsChanged = True
                End If
                ' The plain display name is restored before the list is rebuilt and the group
                ' reloaded under its new name.
                currentContentTagPreset = newCatName

                initContentTagPresets(currentContentTagPreset)
                If (appendPreset = EZFP_VIDEO_TAG_GROUP) Then
                    loadVidTagPreset(currentContentTagPreset)
                Else
                    loadPicTagPreset(currentContentTagPreset)
                End If
            End If
        End If
    End Sub

    Private Sub pnlTagsTopPanel_Paint(sender As Object, e As PaintEventArgs) Handles pnlTagsTopPanel.Paint
        Dim g As Graphics = e.Graphics
        Dim defaultcolor As Color = Drawing.ColorTranslator.FromHtml("#D3D3D3")
        ' Only the bottom edge is drawn, as a 1-pixel light gray line; the other three sides have
        ' width 0 and style None.
        ControlPaint.DrawBorder(g, pnlTagsTopPanel.ClientRectangle, defaultcolor, 0, ButtonBorderStyle.None, defaultcolor, 0, ButtonBorderStyle.None, defaultcolor, 0, ButtonBorderStyle.None, defaultcolor, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub ImportTagCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportTagCategoryToolStripMenuItem.Click
        ' The expected import layout is shown before importSearchTags runs: a "Category = name"
        ' line followed by one value per line.
        frmEZFPMessageBox.showEZFPMsgBox("<b>Reminder:</b> Data must be in this format" & vbNewLine & _
                                         "Category = [ExampleCategoryName]" & vbNewLine & _
                                         "value1" & vbNewLine & _
                                         "value2" & vbNewLine & "...", MsgBoxStyle.Information + 0, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        importSearchTags("", True, False, "", False, False, False)
    End Sub

    Private Sub AddNewCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewCategoryToolStripMenuItem.Click
        ' Tag information is refreshed only when doAddTagCategory returns True.
        If (frmSettings.doAddTagCategory(False) = True) Then
            updateTagInformation(True)
        End If
    End Sub

    ''' <summary>
    ''' The click lambda captures cmd and flag, so each item calls addTagCategoryMenu_OnClick with
    ''' its own values. The item is returned so a caller can attach a submenu to it.
    ''' </summary>
    Private Function addTagCategoryMenuItem(ByRef cms As CustomizableContextMenuStrip, ByVal criteriaHdr As String, cmd As Integer, flag As Integer) As ToolStripItem
        Dim cmi As ToolStripItem = cms.Items.Add(criteriaHdr, Nothing, Function(sender1, e1) addTagCategoryMenu_OnClick(cmd, flag))
        cmi.ForeColor = Color.Black
        cmi.BackColor = Color.White
        Return cmi
    End Function

    ''' <summary>
    ''' The whole drop-down is built again on every opening, so it follows the current searchCrit
    ''' and mediaType.
    ''' </summary>
    Private Sub menuAddTagCategory_Opening(sender As Object, e As CancelEventArgs) Handles menuAddTagCategory.Opening
        Dim cms As New CustomizableContextMenuStrip()
        Dim smContextMenu As New CustomizableContextMenuStrip()
        Dim criteriaHdr As String = "", fld As String = ""
        Dim doInclude As Boolean
        Dim i As Integer
        Dim cmd As Integer
        Dim presets() As String = Split(EZFP_TAGCATEGORY_PRESETS, ",")
        If Not IsNothing(searchCrit) Then
            ' The loop index cmd goes to each item as its flag, linking the item back to its entry
            ' in searchCrit.
            For cmd = 0 To searchCrit.Count - 1
                doInclude = True
                fld = searchCrit(cmd)(1)
                ' After this call, criteriaHdr and fld are read to decide whether the criterion is
                ' offered.
                doParseAssignmentAndTagCategory(criteriaHdr, fld)
                Select Case fld
                    ' The recent and uncategorized pseudo-categories are left out here;
                    ' uncategorized may be added on its own below.
                    Case EZFP_RECENT_TAGS, EZFP_UNCATEGORIZED_TAGS
                        doInclude = False
                    Case Else
                        ' In movie mode, headers "M" and "B" are left out; in picture mode, "P"
                        ' and "B". A criterion with header "P" in movie mode is therefore offered.
                        ' Any other media type keeps doInclude True.
                        Select Case mediaType
                            Case mediaTypes.movies
                                If criteriaHdr = "M" OrElse criteriaHdr = "B" Then
                                    doInclude = False
                                Else
                                    doInclude = True
                                End If
                            Case mediaTypes.pictures
                                If criteriaHdr = "P" OrElse criteriaHdr = "B" Then
                                    doInclude = False
                                Else
                                    doInclude = True
                                End If
                        End Select
                End Select
                If doInclude Then
                    addTagCategoryMenuItem(cms, fld, addTagCategoryMenuOptions.category_new, cmd)
                End If
            Next
        End If
        ' The uncategorized entry is offered only when the config lookup for this media type's
        ' uncategorized setting returns an empty string; the key uses "M" for movies and "P"
        ' otherwise.
        If (getConfigValueByParam("searchtagsettings:" & If(mediaType = mediaTypes.movies, "M", "P") & ":" & EZFP_UNCATEGORIZED_TAGS) = "") Then
            addTagCategoryMenuItem(cms, EZFP_UNCATEGORIZED_TAGS, addTagCategoryMenuOptions.category_uncategorized, addTagCategoryMenuFlags.category_new)
        End If
        ' A separator is added only when at least one item sits above it.
        If (cms.Items.Count > 0) Then
            cms.Items.Add("-", Nothing, Nothing)
        End If
        ' The Presets header gets a submenu built from the comma-separated
        ' EZFP_TAGCATEGORY_PRESETS with "Preset: " stripped off. A leading "-" entry is skipped,
        ' and each preset's index is passed as its flag.
        Dim insPreset As ToolStripMenuItem = addTagCategoryMenuItem(cms, "Presets", addTagCategoryMenuOptions.category_preset_header, 0)
        For i = 0 To presets.Length - 1
            If Not (i = 0 And presets(i).Replace("Preset: ", "").Equals("-")) Then
                addTagCategoryMenuItem(smContextMenu, presets(i).Replace("Preset: ", ""), addTagCategoryMenuOptions.category_preset, i)
            End If
        Next
        smContextMenu.ShowCheckMargin = False
        smContextMenu.ShowImageMargin = False
        smContextMenu.BackColor = Color.White
        insPreset.DropDown = smContextMenu
        cms.ShowCheckMargin = False
        cms.ShowImageMargin = False
        cms.BackColor = Color.White
        ' The new drop-down is attached before the old one is disposed, so the menu item never
        ' points at a disposed menu. Nested drop-downs of the old items are disposed first, then
        ' the old menu itself.
        Dim oldCms As ToolStripDropDown = Nothing
        If AddExistingCategoryToolStripMenuItem.HasDropDown Then
            oldCms = AddExistingCategoryToolStripMenuItem.DropDown
        End If
        AddExistingCategoryToolStripMenuItem.DropDown = cms
        If oldCms IsNot Nothing Then
            For Each oldItem As ToolStripItem In oldCms.Items
                Dim oldDdi As ToolStripDropDownItem = TryCast(oldItem, ToolStripDropDownItem)
                If oldDdi IsNot Nothing AndAlso oldDdi.HasDropDown Then
                    oldDdi.DropDown.Dispose()
                End If
            Next
            oldCms.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The directory list is rebuilt from the video folder cache, and check marks are restored by
    ''' matching path text. For example, a checked path that is still in the cache comes back
    ''' checked.
    ''' </summary>
    Sub doRefreshVideoSearchFolders()
        Dim itemsChecked As New Collection
        Dim catpath As String
        Dim i As Integer
        Dim itm As Integer
        For i = 0 To chkListDirectory.Items.Count - 1
            ' Paths already collected are skipped, because a Collection rejects a duplicate key.
            If (chkListDirectory.GetItemChecked(i)) AndAlso Not itemsChecked.Contains(chkListDirectory.Items(i).ToString()) Then
                itemsChecked.Add(item:=chkListDirectory.Items(i), key:=chkListDirectory.Items(i))
            End If
        Next
        chkListDirectory.Items.Clear()
        For Each kvp In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
            For Each ezfpPathNode In kvp.Value
                catpath = ezfpPathNode.path
                itm = chkListDirectory.Items.Add(catpath)
                If (itemsChecked.Contains(catpath)) Then
                    chkListDirectory.SetItemChecked(itm, True)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the image list from the category keys of the image folder cache, restoring check
    ''' marks by key.
    ''' </summary>
    Sub doRefreshImageSearchCategories()
        Dim itemsChecked As New Collection
        Dim key As String
        Dim i As Integer
        Dim itm As Integer
        For i = 0 To chkListDirectory1.Items.Count - 1
            If (chkListDirectory1.GetItemChecked(i)) Then
                itemsChecked.Add(item:=chkListDirectory1.Items(i), key:=chkListDirectory1.Items(i))
            End If
        Next
        chkListDirectory1.Items.Clear()
        For Each kvp In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
            key = kvp.Key
            itm = chkListDirectory1.Items.Add(key)
            If (itemsChecked.Contains(key)) Then
                chkListDirectory1.SetItemChecked(itm, True)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Maps the view in ivw to an edit mode, testing the cases in order: views 2 and 3 open mode 3,
    ''' movie and picture preset views open mode 2, and any other view does nothing.
    ''' </summary>
    Sub doEditTagInfoWrapper(id As Integer)
        Select Case ivw
            Case 2
                doEditTagInfo(id, 3, "", "", False)
            Case 3
                doEditTagInfo(id, 3, "", "", False)
            Case mediaTypes.moviepreset
                doEditTagInfo(id, 2, "", "", False)
            Case mediaTypes.picturepreset
                doEditTagInfo(id, 2, "", "", False)
            Case Else
                Exit Sub
        End Select
    End Sub

End Class
