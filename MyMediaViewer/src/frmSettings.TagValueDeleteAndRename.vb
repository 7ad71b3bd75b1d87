' Handles the settings form's tag delete and rename actions and its option controls. Deleting or
' renaming a tag value picks the store by category: saved-search rows, the in-memory uncategorized
' dictionary, or searchcriteria rows. Renaming also updates recent-tag rows, the tag description,
' the tag image, mediaart rows and media tag values before saveDBConn persists the work.
' renameMovieTagValue asks for the new name, formats it and hands it to doGlobalRenameTagValue.
' Most option handlers write one config key through setConfigValueByParam; bypassUpdateConfig lets
' code change controls without writing config, and bUpdateSearchCriteria is set to True after tag
' changes.
Imports System.Globalization

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Saved searches match on name ignoring case, and uncategorized tags match on an
    ''' invariant-lowercased key. Every other category matches searchcriteria rows with movie
    ''' "SEARCHTAGINFO", the exact category and the exact value. Passing bypassUpdateSearchCriteria
    ''' True deletes the tag without setting bUpdateSearchCriteria.
    ''' </summary>
    Public Sub doDeleteTagFromCategory(ByVal sCategory As String, ByVal sValue As String, Optional ByVal bypassUpdateSearchCriteria As Boolean = False)
        updatePicOptionsLabel(False, False)
        Select Case sCategory
            Case EZFP_SAVED_TAGS
                Using db As New mmvdbEntities
                    Dim recset = From u In db.savedsearches Where u.searchname.ToLower = sValue.ToLower
                    ' Count runs the query once; when it finds no rows nothing is marked for
                    ' deletion, so the SaveChanges below has no pending changes to write.
                    If recset.Count > 0 Then
                        For Each rec In recset
                            db.DeleteObject(rec)
                        Next
                    End If
                    recset = Nothing
                    db.SaveChanges()
                End Using
            Case EZFP_UNCATEGORIZED_TAGS
                ' The key is lowered with the invariant culture, so "Action" and "ACTION" both
                ' find the key "action". When the key is absent the branch does nothing.
                If uncategorizedTags.ContainsKey(sValue.ToLower(CultureInfo.InvariantCulture)) Then
                    uncategorizedTags.Remove(sValue.ToLower(CultureInfo.InvariantCulture))
                End If
            Case Else
                Using db As New mmvdbEntities
                    Dim recset = From u In db.searchcriteria Where u.movie = "SEARCHTAGINFO" And u.category = sCategory And u.value1 = sValue
                    If recset.Count > 0 Then
                        For Each rec In recset
                            db.DeleteObject(rec)
                            ' Each row is committed as soon as it is marked, so rows deleted
                            ' before a failing SaveChanges stay deleted.
                            db.SaveChanges()
                        Next
                    End If
                    recset = Nothing
                End Using
        End Select

        ' Runs after every branch, including the uncategorized case that changes only the
        ' in-memory dictionary.
        saveDBConn(True, False, False, False)

        If bypassUpdateSearchCriteria = False Then
            bUpdateSearchCriteria = True
        End If

    End Sub

    Private Sub txtMovieTagImgSize_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMovieTagImgSize.SelectedItemChanged
        If bypassUpdateConfig = False Then
            Dim newValue As Integer
            Try
                ' Trim and Abs mean " -40 " becomes 40; text that CInt cannot convert throws, and
                ' the Catch turns that into 0.
                newValue = Math.Abs(CInt(Trim(txtMovieTagImgSize.Text)))
            Catch ex As Exception
                newValue = 0
            End Try
            ' Only 1 to 300 is accepted. For example, 0 or 350 leaves both the stored config and
            ' the control's text unchanged.
            If newValue <= 0 Or newValue > 300 Then
            Else
                txtMovieTagImgSize.Enabled = False
                ' Writes back the parsed number, so " -40 " is shown as "40" before it is saved
                ' under "mtagthumbsize".
                txtMovieTagImgSize.Text = newValue
                setConfigValueByParam("mtagthumbsize", newValue, Nothing, False, False)
                txtMovieTagImgSize.Enabled = True
            End If
        End If
    End Sub
    Private Sub cbImportMovieCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbImportMovieCategories.Click
        importSearchTags("", True, False, "", False, False, False)
    End Sub
    Private Sub chkSlideThumbPick_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSlideThumbPick.CheckedChanged
        setConfigValueByParam("slideshow_thumbselect", chkSlideThumbPick.Checked, Nothing, False, False)
    End Sub

    Private Sub cmboSlideShowSpeed1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboSlideShowSpeed1.SelectedIndexChanged

        validateCmboUpdateConfig(cmboSlideShowSpeed1, "slideshow_interval")

        ' Keeps the interval menu on frmMaxPic in line with the combo. Only items whose text
        ' equals the combo's text are checked; if none match, all of them are left unchecked.
        For Each speedItem In frmMaxPic.IntervalToolStripMenuItem.DropDownItems
            If speedItem.text = cmboSlideShowSpeed1.Text Then
                speedItem.checked = True
            Else
                speedItem.checked = False
            End If
        Next
    End Sub

    Private Sub cmboVTTimeStamp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboVTTimeStamp.SelectedIndexChanged
        validateCmboUpdateConfig(cmboVTTimeStamp, "vidthumbtimestamp")
    End Sub

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub

    Private Sub LLMediaPlayerClassic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        doLaunchHyperlink("http://mpc-hc.sourceforge.net")
    End Sub

    Private Sub txtDefaultFolderThumb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefaultFolderThumb.TextChanged
        setConfigValueByParam("defaultfolderthumb", txtDefaultFolderThumb.Text, Nothing, False, False)
        ' TextChanged fires on each edit, so the config and EZFP_FOLDER_THUMB follow every
        ' keystroke and always hold the same text.
        EZFP_FOLDER_THUMB = txtDefaultFolderThumb.Text
    End Sub
    Public Sub ToggleTagCategoryAssignment(ByVal assignment As String, ByVal toggle As Boolean, ByVal category As String)
        ' The key joins the assignment and the category, e.g. assignment "movie" and category
        ' "Actors" give "searchtagsettings:movie:Actors". The value is "X" when toggled on and
        ' empty when off.
        setConfigValueByParam("searchtagsettings" & ":" & assignment & ":" & category, IIf(toggle, "X", ""), Nothing, False, False)
        If bypassUpdateConfig = False Then
            bUpdateSearchCriteria = True
        End If
    End Sub

    Private Sub chkShowPicOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPicOptions.CheckedChanged
        setConfigValueByParam("picoptions", chkShowPicOptions.Checked, Nothing, False, False)
        rebuildPicturePage(-1, True)
    End Sub

    Private Sub chkThumbView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThumbView.CheckedChanged
        setConfigValueByParam("prevthumbs", chkThumbView.Checked, Nothing, False, False)
        ' While doingOptimize is True, the setting is stored but the picture page is not rebuilt.
        If doingOptimize = False Then
            rebuildPicturePage(-1, True)
        End If
    End Sub

    Private Sub chkUseThumbSpawnProcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseThumbSpawnProcess.CheckedChanged
        setConfigValueByParam("spawnvidthumbprocess", chkUseThumbSpawnProcess.Checked, Nothing, False, False)
    End Sub

    Private Sub chkShowMovieName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowMovieName.CheckedChanged
        ' While bypassUpdateConfig is True, the checkbox can change without writing config or
        ' regenerating the video page.
        If bypassUpdateConfig = False Then
            setConfigValueByParam("displaymoviename", chkShowMovieName.Checked, Nothing, False, False)
            frmMain.doGenerateVideoPage("", 0, "", True, False, "FORCE", 0, False)
        End If
    End Sub

    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("autoupdate", chkAutoUpdate.Checked, Nothing, False, False)
        End If
    End Sub

    Private Sub chkmmFFwd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmmFFwd.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mmffwd", chkmmFFwd.Checked, Nothing, False, False)
        End If
    End Sub
    Private Sub chkmmRwnd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmmRwnd.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mmrwnd", chkmmRwnd.Checked, Nothing, False, False)
        End If
    End Sub

    Private Sub chkmmRandom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmmRandom.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mmrandom", chkmmRandom.Checked, Nothing, False, False)
        End If
    End Sub

    Private Sub chkmmFavorite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmmFavorite.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mmfavorite", chkmmFavorite.Checked, Nothing, False, False)
        End If
    End Sub

    Private Sub chkmmAddFavorite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkmmAddFavorite.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("mmaddfavorite", chkmmAddFavorite.Checked, Nothing, False, False)
        End If
    End Sub

    Private Sub cmboNumVideoThumbProcesses_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboNumVideoThumbProcesses.SelectedIndexChanged

        validateCmboUpdateConfig(cmboNumVideoThumbProcesses, "numvidthumbproc")
    End Sub

    Private Sub cbRenameMovieTagValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRenameMovieTagValue.Click
        renameMovieTagValue()
    End Sub

    ''' <summary>
    ''' Returns True only when the rename runs, and that happens only when newtag differs from
    ''' oldtag and is not blank after Trim. The result does not depend on how many rows changed.
    ''' </summary>
    Public Function doGlobalRenameTagValue(ByVal tagcategory As String, ByVal oldtag As String, ByVal newtag As String, Optional ByVal isFromMainPanel As Boolean = False) As Boolean

        Dim success As Boolean = False

        If (newtag <> oldtag And Trim(newtag) <> "") Then
            showCursor(1)

            updatePicOptionsLabel(False, False)

            Dim sName1 As String
            Dim sName2 As String

            Select Case tagcategory
                Case EZFP_SAVED_TAGS
                    Using db As New mmvdbEntities
                        ' Saved searches match the old name ignoring case, while the other
                        ' categories below match the exact value.
                        Dim recset = From u In db.savedsearches Where u.searchname.ToLower = oldtag.ToLower
                        If recset.Count > 0 Then
                            For Each rec In recset
                                rec.searchname = newtag
                                db.SaveChanges()
                            Next

                        End If
                        recset = Nothing
                    End Using
                Case Else
                    Using db As New mmvdbEntities
                        Dim recset = From u In db.searchcriteria Where u.category = tagcategory And u.value1 = oldtag
                        If recset.Count > 0 Then
                            For Each rec In recset
                                rec.value1 = newtag
                                db.SaveChanges()
                            Next

                        End If
                        recset = Nothing
                        ' Recent tags are stored as searchcriteria rows under EZFP_RECENT_TAGS, so
                        ' matching entries are renamed too. The recent-tag UI list is rebuilt only
                        ' when at least one such row existed.
                        recset = From u In db.searchcriteria Where u.category = EZFP_RECENT_TAGS And u.value1 = oldtag
                        If recset.Count > 0 Then
                            For Each rec In recset
                                rec.value1 = newtag
                                db.SaveChanges()
                            Next
                            doGlobalRebuildRecentTagUIList()
                        End If
                        recset = Nothing
                    End Using
            End Select


            ' The description and the image keep their category and move from the old tag name to
            ' the new one.
            doUpdateTagDescription(tagcategory, tagcategory, oldtag, newtag)
            doMoveTagImage(tagcategory, oldtag, tagcategory, newtag)
            ' Empty defaults mean that any name parseTagIntoNames leaves unset is written to
            ' mediaart as an empty string rather than Nothing.
            sName1 = ""
            sName2 = ""
            parseTagIntoNames(newtag, sName1, sName2)
            ' ExecSQL fills the placeholders in order, so {0} to {4} take newtag, sName1, sName2,
            ' oldtag and tagcategory. Only mediaart rows with the old tag in the same category are
            ' changed.
            ExecSQL("UPDATE mediaart SET tag = {0}, name1 = {1}, name2 = {2} WHERE tag = {3} AND category = {4}", newtag, sName1, sName2, oldtag, tagcategory)
            success = True

            Dim affected As Integer = doUpdateMediaTagValue(oldtag, newtag)

            If isFromMainPanel = False Then
                doRefreshWebPanels()
            End If

            ' The in-memory uncategorized dictionary is reloaded so its keys show the new name.
            If tagcategory.Equals(EZFP_UNCATEGORIZED_TAGS) Then
                loadUncategorizedTags(False, False)
            End If

            saveDBConn(True, False, False, False)
            showCursor(0)

            If isFromMainPanel = False Then
                ' Replaces the selected list entry in place, so a list selection must exist;
                ' renameMovieTagValue checks for one before calling. Callers from the main panel
                ' refresh the tag information instead.
                lstMovieTagValues.Items.Item(lstMovieTagValues.SelectedIndex) = newtag
                bUpdateSearchCriteria = True
            Else
                updateTagInformation(True)
            End If

        End If

        Return success

    End Function
    Private Sub renameMovieTagValue()
        ' The list's Tag holds the current category, and the rename needs both a category and a
        ' selected value.
        If IsNothing(lstMovieTagValues.Tag) = False AndAlso lstMovieTagValues.SelectedIndex > -1 Then
            Dim oldtag As String = lstMovieTagValues.Items(lstMovieTagValues.SelectedIndex)
            Dim tagcategory As String = lstMovieTagValues.Tag
            ' The input box opens with the old tag filled in. If the formatted answer equals the
            ' old tag or is blank, doGlobalRenameTagValue makes no changes.
            Dim newtag As String = frmEZFPMessageBox.showEZFPInputBox("Enter in a new name for this tag:", "Rename tag", oldtag, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)

            newtag = formatTag(newtag, False)

            doGlobalRenameTagValue(tagcategory, oldtag, newtag, False)
        End If
    End Sub

    Private Sub chkSortFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSortFolders.CheckedChanged
        ' Changing folder sorting stores the flag and then rebuilds the picture page straight
        ' away.
        setConfigValueByParam("sortfolders", chkSortFolders.Checked, Nothing, False, False)
        rebuildPicturePage(-1, True)
    End Sub
End Class
