' Backs the settings form's tag panel: it lists the values of a chosen tag category, adds and
' deletes categories and values, renames or strips a tag inside stored media keytags, and moves
' tags between categories. A category's values are rows in db.searchcriteria whose movie field is
' "SEARCHTAGINFO", with the tag text in value1. The recent, saved and uncategorized
' pseudo-categories are handled by separate branches. lstMovieTagValues.Tag holds the category
' currently shown, and the add and delete button handlers read it back. Deletes and moves also
' update the descriptions and mediaart tables by category and tag.
Option Strict Off
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.Security.Permissions
Imports System.Text
Imports Newtonsoft.Json
Imports MadMilkman.Ini

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    Private Sub cbClearAppLog_Click(sender As Object, e As EventArgs) Handles cbClearAppLog.Click
        ' Dir returns an empty string when the log is absent, so the file is deleted and the
        ' message shown only when it exists; otherwise the click does nothing.
        If Dir(LocalAppDataFolder & "\applog.txt") <> "" Then
            Kill(LocalAppDataFolder & "\applog.txt")
            frmEZFPMessageBox.showEZFPMsgBox(LocalAppDataFolder & "\applog.txt has been cleared.", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub txtPictureFilter_TextChanged(sender As Object, e As EventArgs) Handles txtPictureFilter.TextChanged
        ' Runs on every keystroke: the filter is saved under the "filteroutpic" key and copied
        ' into EZFP_IMAGE_FILTER at once, so the new filter is in effect without re-reading the
        ' config.
        setConfigValueByParam("filteroutpic", txtPictureFilter.Text, Nothing, False, False)
        EZFP_IMAGE_FILTER = txtPictureFilter.Text
    End Sub

    Private Sub cmboPictureSort_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboPictureSort.SelectedIndexChanged
        validateCmboUpdateConfig(cmboPictureSort, "picturesort")
    End Sub

    ''' <summary>
    ''' Fills lstMovieTagValues with the values of sCategory under a wait cursor. The tag image is
    ''' reset to noimage.jpg and every management button is enabled first; each pseudo-category
    ''' branch then disables the buttons that do not apply to it.
    ''' </summary>
    Private Sub doShowTagCategoryValues(ByVal sCategory As String)

        showCursor(hcurWait)
        Dim sTagCategoryImageFile As String
        sTagCategoryImageFile = LocalAppDataFolder & "\graphics\noimage.jpg"
        picboximagefromstream(sTagCategoryImageFile, picTagImage.Image)
        groupTagValues.Text = sCategory
        lstMovieTagValues.Items.Clear()

        ' enable UI controls
        cbAddMovieTagValue.Enabled = True
        cbDeleteMovieTagValue.Enabled = True
        cbRenameMovieTagValue.Enabled = True
        cbMoveTagToCategory.Enabled = True
        cbDeleteMovieTagCategory.Enabled = True
        cbRenameMovieTagCategory.Enabled = True
        cbAddTagImage.Enabled = True

        ' The add and delete value handlers read the category name back from here.
        lstMovieTagValues.Tag = sCategory

        Select Case sCategory

            ' The recent-tags category is listed without its angle brackets, so the stripped name
            ' is compared; searchCrit is then indexed with the bracketed constant.
            Case EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")

                ' Recent values come from the in-memory searchCrit; when it is Nothing the list
                ' stays empty. Only deleting values remains enabled here.
                If Not IsNothing(searchCrit) Then

                    ' disable cat. management buttons
                    cbDeleteMovieTagCategory.Enabled = False
                    cbRenameMovieTagCategory.Enabled = False
                    cbAddTagImage.Enabled = False
                    cbAddMovieTagValue.Enabled = False
                    cbRenameMovieTagValue.Enabled = False
                    cbMoveTagToCategory.Enabled = False

                    Dim idx, i, iCount As Integer
                    idx = getTagCategoryIdxByName(EZFP_RECENT_TAGS)
                    iCount = searchCrit(idx).Count
                    ' Entries 2 through Count inclusive are listed and entry 1 is left out; when
                    ' Count is below 2 nothing is added.
                    For i = 2 To iCount
                        lstMovieTagValues.Items.Add(searchCrit(idx)(i))
                    Next

                End If

            ' Saved tags are not listed: the box stays cleared and every button stays enabled.
            Case EZFP_SAVED_TAGS

            Case EZFP_UNCATEGORIZED_TAGS

                'disable cat. management buttons
                cbDeleteMovieTagCategory.Enabled = False
                cbRenameMovieTagCategory.Enabled = False
                cbAddTagImage.Enabled = False
                cbAddMovieTagValue.Enabled = False

                ' The uncategorized dictionary is loaded only on first use. Its keys are sorted so
                ' the list follows key order, while the text shown is the dictionary value.
                If Not isUncategorizedTagsAssigned() Then loadUncategorizedTags(True, True)

                Dim myKeys As List(Of String) = uncategorizedTags.Keys.ToList()
                myKeys.Sort()
                For Each tagKey As String In myKeys
                    lstMovieTagValues.Items.Add(uncategorizedTags(tagKey.ToString))
                Next


            Case Else

                ' load associated tag values into the listbox for the chosen category
                Dim records = From recset In db.searchcriteria
                              Where recset.movie = "SEARCHTAGINFO" And recset.category = sCategory

                ' Rows with a blank value1 are skipped; doAddTagCategory inserts one such row so
                ' that an empty category still exists in the table.
                If records.Count > 0 Then
                    For Each rec In records
                        If Trim(rec.value1) <> "" Then lstMovieTagValues.Items.Add(rec.value1)
                    Next
                End If

        End Select

        showCursor(hcurDefault)

    End Sub

    ''' <summary>
    ''' Prompts for a category name with a preset list. "Configure presets" opens the preset editor,
    ''' "Preset: name" imports that preset, and any other text is validated and created as a
    ''' category. Returns True after an import or a successful create, and False on cancel, on
    ''' configure, or when validation fails.
    ''' </summary>
    Public Function doAddTagCategory(ByVal updateUI As Boolean) As Boolean

        Dim doAddTagCategoryReturnValue As Boolean = False
        Dim sInput As String

        ' Drops "-" entries from the comma-separated preset list, e.g. "A,-,B" becomes "A,B" after
        ' the ",-" replace.
        frmEZFPMessageBox.doIniComboSelect(EZFP_TAGCATEGORY_PRESETS.Replace(",-", "").Replace("-,", ""), "", False)
        sInput = frmEZFPMessageBox.showEZFPInputBox("Enter a new tag category name or select one of the presets below to import", "Add Tag category", "", vbInformation, vbOKCancel, "", False, False, True, False, Me, 0, False, 0, False, 0, New Size(), False, False, "", "", False)
        If sInput <> "" Then
            If sInput.Equals("Configure presets") Then
                doConfigureTagCategoryPresets()
            ElseIf sInput.StartsWith("Preset:") Then
                ' import the preset selected
                frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
                ' The prefix is removed before importing, e.g. "Preset: Genres" becomes "Genres".
                doImportTagPreset(sInput.Replace("Preset: ", "").Trim, True, False, False, False, "", False)
                doAddTagCategoryReturnValue = True
            Else
                If doFormatAndValidateTagCategory(sInput) = True Then

                    ' The new category is switched on for both the "M" and the "P" assignment.
                    ToggleTagCategoryAssignment("M", True, sInput)
                    ToggleTagCategoryAssignment("P", True, sInput)

                    ' add an empty tag to the new category so that updateTagInformation() can load it!
                    Dim sc As searchcriteria
                    ' Inserts a placeholder row with an empty value1. It makes the category exist
                    ' in searchcriteria before any tag is added, and doShowTagCategoryValues skips
                    ' it when listing.
                    sc = searchcriteria.Createsearchcriteria(getNextSearchCriteriaId, "SEARCHTAGINFO", sInput)
                    sc.value1 = ""
                    db.searchcriteria.AddObject(sc)
                    db.SaveChanges()

                    If updateUI = True Then
                        doAddListViewTagCategory(sInput, True, True)
                        ' Flags that the search criteria need reloading.
                        bUpdateSearchCriteria = True
                        ' highlight the item
                        For i As Integer = 0 To lstvTagCategories.Items.Count - 1
                            ' Equals is case-sensitive, and the loop stops at the first item with
                            ' exactly matching text.
                            If lstvTagCategories.Items(i).Text.Equals(sInput) Then
                                lstvTagCategories.Items(i).Selected = True
                                Exit For
                            End If
                        Next
                    End If
                    doAddTagCategoryReturnValue = True

                End If

            End If


        End If
        ' Clears the status line on every path, including cancel, where no status was set.
        frmMain.displayStatus("", False, -1, False)
        Return doAddTagCategoryReturnValue

    End Function

    Private Sub cbAddMovieTagCategory_Click(sender As Object, e As EventArgs) Handles cbAddMovieTagCategory.Click

        doAddTagCategory(True)

    End Sub

    Private Sub cbDeleteMovieTagCategory_Click(sender As Object, e As EventArgs) Handles cbDeleteMovieTagCategory.Click

        Dim selectedCategory As String
        Dim iResult As MsgBoxResult
        ' Does nothing without a selection; only the first selected category is used.
        If lstvTagCategories.SelectedItems.Count > 0 Then
            selectedCategory = lstvTagCategories.SelectedItems.Item(0).Text

            ' confirm category delete
            If frmEZFPMessageBox.showEZFPMsgBox("Delete category <b>'" & selectedCategory & "'</b> and all associated tags?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                ' iResult keeps its default value unless the answer is Yes, so any other answer
                ' leaves the category untouched.
                iResult = MsgBoxResult.Yes
            End If

            If iResult = MsgBoxResult.Yes Then

                cleanseTagValueByID(False, False)

                ' remove and delete the searchCriteria row
                Dim records = From recset In db.searchcriteria
                              Where recset.movie = "SEARCHTAGINFO" And recset.category = selectedCategory

                ' Every row of the category is deleted, the placeholder row included, and the
                ' changes are saved after each row.
                If records.Count > 0 Then
                    For Each rec In records
                        db.DeleteObject(rec)
                        db.SaveChanges()
                    Next
                End If
                records = Nothing
                saveDBConn(True, False, False, False)

                ' remove the selected entry from the list of categories on the UI
                lstvTagCategories.Items.RemoveAt(lstvTagCategories.SelectedItems.Item(0).Index)
                ' then clear the tag values listbox
                lstMovieTagValues.Items.Clear()
                ' lastly, delete any associated tag images
                ExecSQL("DELETE mediaart WHERE category = {0}", selectedCategory)

                ' Tells other code that the search criteria changed.
                bUpdateSearchCriteria = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Prompts for new values for sCategory and adds each one through addNewTagValueToCategory.
    ''' Returns True if at least one was added. newtag receives the last value that was added and
    ''' keeps the caller's value if none was added.
    ''' </summary>
    Public Function doAddTagToCategory(ByVal sCategory As String, Optional ByVal bypassSettingsUpdate As Boolean = False, Optional ByVal bypassUI As Boolean = False, Optional ByRef newtag As String = "") As Boolean

        Dim doAddTagToCategoryReturnValue As Boolean

        doAddTagToCategoryReturnValue = False
        Dim sInput As Dictionary(Of String, String)

        ' The prompt runs before the category check, so for the saved, uncategorized and recent
        ' categories the user is still asked, but the input is then discarded.
        sInput = doGlobalPromptForNewTagValues(sCategory)

        Select Case sCategory
            Case EZFP_SAVED_TAGS
            Case EZFP_UNCATEGORIZED_TAGS
            Case EZFP_RECENT_TAGS
            Case Else
                ' add each tag value to the list box and the searchcriteria table
                For i As Integer = 0 To sInput.Count - 1
                    If addNewTagValueToCategory(sInput.Values(i), sCategory, bypassSettingsUpdate, bypassUI) Then
                        newtag = sInput.Values(i)
                        doAddTagToCategoryReturnValue = True
                    End If
                Next
        End Select

        Return doAddTagToCategoryReturnValue

    End Function

    Private Sub cbAddMovieTagValue_Click(sender As Object, e As EventArgs) Handles cbAddMovieTagValue.Click

        If Not IsNothing(lstMovieTagValues.Tag) Then
            doAddTagToCategory(CStr(lstMovieTagValues.Tag))
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the keytags of each keyword row containing the quoted oldTag: the tag is replaced
    ''' by newTag, or dropped when newTag is empty. Returns the number of keyword rows found and
    ''' rewritten.
    ''' </summary>
    Private Function doUpdateMediaTagValue(ByVal oldTag As String, ByVal newTag As String) As Integer

        Dim iCount As Integer = 0
        ' Searching for the quoted form matches whole tags only: oldTag Red is searched as "Red",
        ' which a stored "Dark Red" does not contain. The pattern is escaped for LIKE with ! as
        ' the escape character.
        Dim sTemp As String = """" & oldTag & """"

        For Each kitem In getKeywordBySQL("SELECT id, keyword as keyword1, type, remoteID, GUID, fullpath, filename, keytags FROM keyword WHERE keytags like {0} ESCAPE '!'", "%" & escapeLikePattern(sTemp) & "%")

            Dim id As Integer = kitem.ID

            ' update keytags
            Dim records = From recset In db.keyword
                          Where recset.ID = id

            If records.Count > 0 Then
                ' Counts each matching keyword row once, however many of its tags match.
                iCount += 1
                For Each rec In records
                    ' keytags holds space-separated quoted values, e.g. "a" "b c". Splitting on
                    ' the quote-space-quote sequence gives pieces like "a and b c", whose leftover
                    ' quotes are removed on the next line.
                    Dim keytags() As String = Split(rec.keytags, """ """)
                    Dim i As Integer
                    Dim sb As New StringBuilder
                    sb.Clear()
                    For i = 0 To keytags.Length - 1
                        Dim sThisTag As String = Trim(Replace(keytags(i), """", ""))
                        ' The comparison ignores case, so each occurrence is replaced whatever its
                        ' case, e.g. "red" matches oldTag "Red".
                        If String.Compare(sThisTag, oldTag, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            ' delete this tag value
                            If newTag.Length > 0 Then
                                ' rename this tag value
                                If sb.Length > 0 Then sb.Append(" ")
                                ' Quotes are removed from newTag so it cannot break the
                                ' quoted-list format.
                                sb.Append("""" & Trim(Replace(newTag, """", "")) & """")
                            End If
                        Else
                            ' leave this tag value alone
                            If sb.Length > 0 Then sb.Append(" ")
                            sb.Append("""" & sThisTag & """")
                        End If
                    Next
                    ' The rebuilt list replaces the old one and is saved for each row.
                    rec.keytags = sb.ToString
                    db.SaveChanges()
                Next
            End If
            records = Nothing
        Next

        Return iCount

    End Function

    ''' <summary>
    ''' Descriptions are keyed as "TAG:category:tag" with mtype 24. Both keys are cut to 255
    ''' characters before the update, so long names are matched on their first 255 characters.
    ''' </summary>
    Public Sub doUpdateTagDescription(oldcategory As String, newcategory As String, oldtag As String, newtag As String)

        ' update any associated description(s) to this tag

        Dim sKeyword As String
        Dim sNewKeyword As String

        sKeyword = "TAG:" & oldcategory & ":" & oldtag
        sNewKeyword = "TAG:" & newcategory & ":" & newtag

        If sKeyword.Length > 255 Then sKeyword = sKeyword.Substring(0, 255)
        If sNewKeyword.Length > 255 Then sNewKeyword = sNewKeyword.Substring(0, 255)
        ExecSQL("UPDATE descriptions SET keyword = {0} WHERE mtype = {1} AND keyword = {2}", sNewKeyword, 24, sKeyword)

    End Sub

    ''' <summary>
    ''' Moves tags from oldCategory to a target given in innewcategory or chosen by the user.
    ''' Returns True once a target is known, even if no tag actually moved, and False when the
    ''' choice is empty.
    ''' </summary>
    Public Function doGlobalMoveTagToNewCategory(ByRef oldCategory As String, ByRef _tags As Collection, Optional ByVal isFromMainPanel As Boolean = False, Optional ByVal innewcategory As String = "") As Boolean

        Dim newcategory As String = ""
        doGlobalMoveTagToNewCategory = False
        If innewcategory.Length > 0 Then
            newcategory = innewcategory
        Else
            newcategory = doGlobalSelectNewTagCategory(oldCategory, "Select category:")
        End If

        If newcategory.Length > 0 Then
            ' move the tags to the new category

            ' for each tag moved to the new category, update searchcriteria (tag data), descriptions (tag value), and mediaart (tag categories/images only) tables accordingly
            For Each tag As Object In _tags
                ' in addNewTagValueToCategory, check if the moved tag value already exists in the new category and if so, skip it's addition
                If addNewTagValueToCategory(tag.ToString(), newcategory, True, False) Then
                    ' The old entry, its description key, its image and its mediaart rows change
                    ' only after the add to the target succeeds, so a failed add leaves the tag in
                    ' its old category.
                    doDeleteTagFromCategory(oldCategory, tag.ToString, isFromMainPanel)
                    doUpdateTagDescription(oldCategory, newcategory, tag.ToString, tag.ToString)
                    doMoveTagImage(oldCategory, tag.ToString, newcategory, tag.ToString)
                    ExecSQL("UPDATE mediaart SET category = {0} WHERE tag = {1} AND category = {2}", newcategory, tag.ToString, oldCategory)
                End If
            Next

            doGlobalMoveTagToNewCategory = True
            ' Removing the selected list items and refreshing the web panels are skipped when
            ' isFromMainPanel is set.
            If Not isFromMainPanel Then
                ' remove them from the UI
                doRemoveSelectedTagValuesFromList()
                ' update the web panels
                doRefreshWebPanels()
            End If

        End If

    End Function

    ''' <summary>
    ''' Deletes tags from sCategory, asking the user to confirm unless isFromMainPanel is set. With
    ''' deleteFromMedia it also strips the tags from media keytags and deletes their images. Returns
    ''' True only when deletion went ahead; Nothing arguments, an empty collection, or a declined
    ''' prompt leave the default False.
    ''' </summary>
    Public Function doGlobalDeleteTagFromCategory(ByVal sCategory As String, ByRef _tags As Collection, Optional ByVal isFromMainPanel As Boolean = False, Optional ByVal deleteFromMedia As Boolean = False) As Boolean

        Dim bProceedWithDeleteTag As Boolean = False

        If Not IsNothing(_tags) And Not IsNothing(sCategory) Then
            If _tags.Count > 0 Then
                If isFromMainPanel Then
                    bProceedWithDeleteTag = True
                Else
                    If promptDeleteTag(_tags, deleteFromMedia) = MsgBoxResult.Yes Then bProceedWithDeleteTag = True
                End If

                If bProceedWithDeleteTag Then
                    ' The bracketless recent name shown in the list is mapped back to
                    ' EZFP_RECENT_TAGS before deleting.
                    If sCategory.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Then sCategory = EZFP_RECENT_TAGS

                    For Each tag As Object In _tags
                        ' Passes False for isFromMainPanel whatever the caller passed; the
                        ' main-panel refresh happens once, after the loop.
                        doDeleteTagFromCategory(sCategory, tag.ToString, False)
                    Next

                    If isFromMainPanel Then
                        updateTagInformation(True)
                    End If
                    doGlobalDeleteTagFromCategory = True

                    ' if deleteFromMedia is true, then remove those tags from media as well
                    If deleteFromMedia Then
                        Dim iTagsDeleted As Integer = 0
                        For Each tag As Object In _tags
                            ' An empty newTag makes doUpdateMediaTagValue remove the tag rather
                            ' than rename it.
                            iTagsDeleted += doUpdateMediaTagValue(tag.ToString, "")
                            ' delete tag image
                            ExecSQL("DELETE mediaart WHERE tag = {0} AND category = {1}", tag.ToString, sCategory)
                        Next

                        If Not isFromMainPanel Then
                            ' update the web panels
                            doRefreshWebPanels()
                        End If

                        ' The uncategorized dictionary is reloaded after the media tags change.
                        If sCategory.Equals(EZFP_UNCATEGORIZED_TAGS) Then loadUncategorizedTags(False, False)

                    End If

                    ' Both forms of the recent name are checked, so the recent list is rebuilt
                    ' after deleting from it.
                    If sCategory.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Or sCategory.Equals(EZFP_RECENT_TAGS) Then
                        doGlobalRebuildRecentTagUIList()
                    End If

                End If

            End If
        End If

    End Function

    Private Sub cbDeleteMovieTagValue_Click(sender As Object, e As EventArgs) Handles cbDeleteMovieTagValue.Click

        If Not IsNothing(lstMovieTagValues.Tag) Then

            If lstMovieTagValues.SelectedIndex > -1 Then

                Dim sCategory As String = CStr(lstMovieTagValues.Tag)
                ' confirm tag delete - gather and pass collection

                Dim _tags As New Collection

                For Each tag As Object In lstMovieTagValues.SelectedItems
                    ' The collection is keyed by the tag text as well as holding it.
                    _tags.Add(tag.ToString, tag.ToString)
                Next

                ' List entries are removed only when the delete actually went ahead.
                If doGlobalDeleteTagFromCategory(sCategory, _tags) Then
                    doRemoveSelectedTagValuesFromList()
                End If

            End If

        End If

    End Sub

    Private Sub doRemoveSelectedTagValuesFromList()

        If lstMovieTagValues.SelectedIndices.Count > 0 Then
            ' Removes items from the highest selected index down, so each removal leaves the lower
            ' indices still to be removed unchanged; e.g. with items 1 and 3 selected, 3 goes
            ' first and 1 still points at the right item.
            For i As Integer = lstMovieTagValues.SelectedIndices.Count - 1 To 0 Step -1
                lstMovieTagValues.Items.RemoveAt(lstMovieTagValues.SelectedIndices(i))
            Next
        End If

    End Sub

End Class
