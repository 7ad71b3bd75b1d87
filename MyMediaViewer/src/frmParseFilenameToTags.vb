' Lists the media items selected in the owner window and builds a quoted, space-separated tag
' string for each from its folder path, its filename, or both, so the user can review or edit the
' tags before they are added. Load restores the saved options and then calls doInitListDisplay,
' which makes one row per item through doAddToListviewList and parseTags; parseTags uses
' parseFolderByLevel and, when enabled, onlyAllowExistingTags. Each option change calls
' doUpdateListDisplay, which runs parseTags again on every row the user has not edited by hand.
' Each row holds its row number, display name, tag string, media id, full name and clip id in
' subitems 0 to 5, and importTagsFromFilename reads them back by those positions. Option values
' are saved through setConfigValueByParam as they change.
Imports System.Text.RegularExpressions

Public Class frmParseFilenameToTags
    Inherits EZFPManagedContainer

    Private init As Boolean = False
    Private bypassselection As Boolean = False
    ''' <summary>
    ''' Keys are the indexes of rows whose tag text the user changed by double-click, so
    ''' doUpdateListDisplay leaves those rows alone; the list is cleared in Load just before the
    ''' rows are built.
    ''' </summary>
    Private editedItems As New Collection 'store original/updated values
    ''' <summary>
    ''' When set to EZFPMediaType.eArchive before the form loads, doInitListDisplay asks for archive
    ''' items instead of items of the current mediaType; the default -1 means mediaType is used.
    ''' </summary>
    Public ownerType As Integer = -1 'archive=2

    ''' <summary>
    ''' The value is saved when the box loses focus, but the rows are not parsed again until Apply
    ''' or another option triggers doUpdateListDisplay.
    ''' </summary>
    Private Sub txtFilenameExclusionChars_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtFilenameExclusionChars.LostFocus
        Dim cfgval As String = txtFilenameExclusionChars.Text
        Dim cfgparam As String = "fileexclusionchars"
        setConfigValueByParam(cfgparam, cfgval)
    End Sub
    ''' <summary>
    ''' Turns the player's top-most state back on, which Load turned off.
    ''' </summary>
    Private Sub frmParseFilenameToTags_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ListView1.Items.Clear()
        doToggleTopMostV3Player(True)
    End Sub
    Private Sub frmParseFilenameToTags_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' A blocked client closes the form before any settings are read or rows are built.
        If isClientBlocked Then
            doHandleBlockedClient()
            Me.Close()
            Exit Sub
        End If
        doToggleTopMostV3Player(False)

        init = False
        Dim param1 As String = ""

        ' A saved value replaces the designer default only when it is non-empty.
        param1 = getConfigValueByParam("filereplacechars")
        If param1 <> "" Then txtFilenameReplaceChars.Text = param1
        param1 = getConfigValueByParam("fileexclusionchars")
        If param1 <> "" Then txtFilenameExclusionChars.Text = param1
        param1 = getConfigValueByParam("filetagseparator")
        If param1 <> "" Then cmboTagSeparator.Text = param1

        param1 = getConfigValueByParam("parsefilenameuseexisting")
        ' Any stored value other than empty or "false" (in any case) checks the box. Setting
        ' Checked here raises CheckedChanged, which saves the value again and calls
        ' doUpdateListDisplay, but the list is still empty at this point, so nothing is parsed.
        Select Case LCase(param1)
            Case "", "false"
                chkUseExistingTags.Checked = False
            Case Else
                chkUseExistingTags.Checked = True
        End Select

        ' Only video and image change the column 1 header; other media types keep the designer
        ' text.
        Select Case mediaType
            Case EZFPMediaType.eVideo
                ListView1.Columns(1).Text = "Video (uncheck to skip import)"
            Case EZFPMediaType.eImage
                ListView1.Columns(1).Text = "Image (uncheck to skip import)"
        End Select

        editedItems.Clear()

        ' Sizes the form to 75% of the working area of the screen it is on and centres it there.
        ' For a 1920x1040 working area this gives 1440x780, placed 240 pixels from the left edge
        ' and 130 from the top.
        Me.Width = Screen.FromHandle(Me.Handle).WorkingArea.Width * 0.75
        Me.Height = Screen.FromHandle(Me.Handle).WorkingArea.Height * 0.75
        Me.Left = Screen.FromHandle(Me.Handle).WorkingArea.Left + (Screen.FromHandle(Me.Handle).WorkingArea.Width - Me.Width) / 2
        Me.Top = Screen.FromHandle(Me.Handle).WorkingArea.Top + (Screen.FromHandle(Me.Handle).WorkingArea.Height - Me.Height) / 2

        ' Runs after the separator and character settings are restored, so the first parse uses
        ' the saved options.
        doInitListDisplay()
    End Sub
    Private Sub cbParseFilename_Click(sender As System.Object, e As System.EventArgs) Handles cbParseFilename.Click
        importTagsFromFilename()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub cbCancel_Click(sender As System.Object, e As System.EventArgs) Handles cbCancel.Click
        Me.Close()
    End Sub
    Private Sub doUpdateHeaderCaption(ByVal txt As String)
        Me.Text = txt
        Me.pnlTopBorder.Refresh()
    End Sub
    ''' <summary>
    ''' Builds a row with the same subitem layout as doAddToListviewList, but leaves the tag column
    ''' empty and adds the row directly to the control.
    ''' </summary>
    Private Sub doAddToListview(ByVal videoname As String, ByVal videoid As String, Optional ByVal clipid As Integer = -1, Optional ByVal clipname As String = "")
        Dim newItem As ListViewItem = Me.ListView1.Items.Add(CStr(Me.ListView1.Items.Count + 1))
        newItem.SubItems.Add(If(clipname.Length > 0, clipname, videoname))
        newItem.SubItems.Add("")
        newItem.SubItems.Add(videoid)
        newItem.SubItems.Add(videoname)
        newItem.SubItems.Add(clipid)
        newItem.Checked = True
    End Sub
    ''' <summary>
    ''' Returns the tags for one item, each in double quotes and separated by spaces, for example
    ''' "Heist" "Action". Folder parts and filename parts go into one Collection keyed by tag text.
    ''' Because Collection keys ignore case, "Action" and "action" count as the same tag and the
    ''' first one seen is kept. If any step throws, the string built so far is returned, which may
    ''' be empty.
    ''' </summary>
    Private Function parseTags(ByRef itemname As String, ByRef _exclusion() As String, ByRef _replace() As String) As String
        Dim val As String = ""

        Try
            Dim tag As String = ""
            Dim tagseparator As String = cmboTagSeparator.Text.Trim
            Dim tagarr() As String

            ' The combo entry "none" means there is no separator. Each folder segment is then kept
            ' whole, and the filename is split on spaces.
            If tagseparator.Equals("none") Then tagseparator = ""

            Dim col As New Collection 'to keep tags unique
            Dim folderStr As String = "" 'store the parsed folder substring
            Dim fileStr As String = "" 'store the parsed filename substring
            Dim pathOnly As String = splitFileAndPath(itemname, True) 'extract only path
            Dim filenameOnly As String = splitFileAndPath(itemname, False) 'extract only filename from subpath

            If chkParseFolder.Checked Then 'parse folder
                folderStr = parseFolderByLevel(pathOnly)
                ' When exclusions are not applied to the path, parseFolderByLevel joins folders
                ' with ":", so each folder name stays one tag even if it contains spaces. When
                ' they are applied, folders are joined with spaces and each word becomes a token.
                ' Example: folders "Big Films" and "Action" give "Big Films" and "Action" in the
                ' first case, and "Big", "Films" and "Action" in the second.
                tagarr = Split(folderStr, If(chkApplyExcPath.Checked = False, ":", " "))
                For Each tag In tagarr
                    tag = Regex.Replace(tag, "\s{2,}", " ")

                    If chkApplyExcPath.Checked Then
                        Dim r As String = ""
                        ' Replacement strings are turned into a space, and exclusion strings are
                        ' then deleted. Entries that are empty are skipped, as they come from
                        ' doubled spaces in the text box. Entries equal to the separator are also
                        ' skipped, so the separator is still there for the split that follows.
                        For Each r In _replace
                            If r.Length > 0 And r.Equals(tagseparator) = False Then
                                tag = tag.Replace(r, " ")
                            End If
                        Next
                        For Each r In _exclusion
                            If r.Length > 0 And r.Equals(tagseparator) = False Then
                                tag = tag.Replace(r, "")
                            End If
                        Next
                    End If

                    ' With a separator, each piece between separators becomes its own tag. Without
                    ' one, the whole token is used.
                    If tagseparator.Length > 0 Then
                        Dim t() As String = Split(tag, tagseparator)
                        Dim s As String = ""
                        For Each s In t
                            If col.Contains(s) = False Then
                                col.Add(s, s)
                            End If
                        Next
                    ElseIf col.Contains(tag) = False Then
                        col.Add(tag, tag)
                    End If
                Next
            End If

            If chkParseFilename.Checked Then 'parse filename
                fileStr = filenameOnly
                ' Only the last extension is removed, so "a.b.mp4" becomes "a.b". A name with no
                ' dot is left as it is.
                If InStrRev(fileStr, ".") > 0 Then fileStr = Mid(fileStr, 1, InStrRev(fileStr, ".") - 1)
                fileStr = Regex.Replace(fileStr, "\s{2,}", " ")

                If chkApplyExcFilename.Checked Then
                    Dim r As String = ""
                    For Each r In _replace
                        If r.Length > 0 And r.Equals(tagseparator) = False Then
                            fileStr = fileStr.Replace(r, " ")
                        End If
                    Next
                    For Each r In _exclusion
                        If r.Length > 0 And r.Equals(tagseparator) = False Then
                            fileStr = fileStr.Replace(r, "")
                        End If
                    Next
                End If

                ' The filename is always split again: on the separator if there is one, otherwise
                ' on single spaces.
                If tagseparator.Length > 0 Then
                    tagarr = Split(fileStr, tagseparator)
                Else
                    tagarr = Split(fileStr, " ")
                End If

                For Each tag In tagarr
                    If col.Contains(tag) = False Then
                        col.Add(tag, tag)
                    End If
                Next
            End If

            ' Each collected tag is formatted and trimmed, and empty results are dropped, so stray
            ' separators or spaces add no empty quotes.
            For Each tag In col
                tag = formatTag(tag, False).Trim
                If tag.Length > 0 Then
                    If val.Length > 0 Then val &= " "
                    val &= """" & tag & """"
                End If
            Next
            ' In existing-tags mode the quoted list is replaced by only the matching known tags.
            If chkUseExistingTags.Checked Then
                onlyAllowExistingTags(val)
            End If
        Catch ex As Exception

        End Try

        Return val
    End Function
    ''' <summary>
    ''' Builds a row outside the control so doInitListDisplay can add all rows in one AddRange. The
    ''' row number is items.Count + 1, which makes it 1-based in selection order. Subitem 1 shows
    ''' the clip name when there is one.
    ''' </summary>
    Private Sub doAddToListviewList(ByVal itemname As String, ByVal itemid As String, ByRef _exclusion() As String, ByRef _replace() As String, ByRef items As List(Of ListViewItem), Optional ByVal clipid As Integer = -1, Optional ByVal clipname As String = "")
        Dim newItem As New ListViewItem
        newItem.Text = CStr(items.Count + 1)
        newItem.SubItems.Add(If(clipname.Length > 0, clipname, itemname))
        newItem.SubItems.Add(parseTags(itemname, _exclusion, _replace))
        newItem.SubItems.Add(itemid)
        newItem.SubItems.Add(itemname)
        newItem.SubItems.Add(clipid)
        newItem.Checked = True
        items.Add(newItem)
    End Sub
    ''' <summary>
    ''' Recomputes the tag column from the full name in subitem 4 for every row not in editedItems,
    ''' using the current option values. It does nothing until the global bLoadInitComplete is set.
    ''' </summary>
    Private Sub doUpdateListDisplay()

        If bLoadInitComplete Then

            Dim ds As New Dictionary(Of String, String)
            Dim di As New Dictionary(Of String, String)
            Dim items As New List(Of ListViewItem)

            ' The text boxes are trimmed and split on single spaces, so "_ - ." gives the three
            ' entries "_", "-" and ".".
            Dim _exclusion() As String = Split(txtFilenameExclusionChars.Text.Trim, " ")
            Dim _replace() As String = Split(txtFilenameReplaceChars.Text.Trim, " ")

            frmMain.displayStatus("Updating...", False, -1, False)

            For Each item As ListViewItem In Me.ListView1.Items
                'don't update changed entries. they were manually updated
                If editedItems.Contains(item.Index) = False Then
                    Dim tagsItem As ListViewItem.ListViewSubItem = item.SubItems(2)
                    Dim name As String = item.SubItems(4).Text
                    Dim tags As String = parseTags(name, _exclusion, _replace)
                    item.SubItems(4).Text = name
                    tagsItem.Text = tags
                End If
            Next

            frmMain.displayStatus("", False, -1, False)
        End If
    End Sub
    ''' <summary>
    ''' Clears the list and rebuilds it from the items currently selected in the owner window. Like
    ''' the update, it runs only when bLoadInitComplete is set.
    ''' </summary>
    Private Sub doInitListDisplay()

        If bLoadInitComplete Then

            Dim ds As New Dictionary(Of String, String)
            Dim di As New Dictionary(Of String, String)

            Dim items As New List(Of ListViewItem)

            Dim _exclusion() As String = Split(txtFilenameExclusionChars.Text.Trim, " ")
            Dim _replace() As String = Split(txtFilenameReplaceChars.Text.Trim, " ")

            Me.ListView1.Items.Clear()

            frmMain.displayStatus("Loading...", False, -1, False)

            doUpdateHeaderCaption("Parse filename and add as tags")

            Dim mType As Integer = If(ownerType = EZFPMediaType.eArchive, EZFPMediaType.eArchive, mediaType)
            Dim selectedItems As List(Of SelectedMediaItem) = getSelectedMediaItems(mType, Me.Owner, False, 0)

            For Each selectedItem In selectedItems
                doAddToListviewList(selectedItem.mediaName, selectedItem.mediaID, _exclusion, _replace, items, selectedItem.additionalID, selectedItem.additionaName)
            Next

            If items.Count > 0 Then
                ' BeginUpdate and EndUpdate wrap the bulk add, so the control redraws once instead
                ' of once per row.
                Me.ListView1.BeginUpdate()
                Me.ListView1.Items.AddRange(items.ToArray)
                Me.ListView1.EndUpdate()
            End If

            frmMain.displayStatus("", False, -1, False)
        End If
    End Sub
    ''' <summary>
    ''' For each checked row, splits the tag text back into single tags, removes duplicates, passes
    ''' them to the uncategorized-tag handling and adds them to the media item or clip. Afterwards
    ''' it refreshes or closes the media info window and reports the result.
    ''' </summary>
    Private Sub importTagsFromFilename()
        If ListView1.Items.Count > 0 Then
            Dim importTags As New Dictionary(Of String, String)
            Dim dv As String = ""
            Dim dq As New Dictionary(Of String, String)
            Dim add2Uncat As Boolean = False

            add2Uncat = isUncategorizedTagsAssigned()

            Dim total As Integer = ListView1.Items.Count
            Dim per As Integer = 0

            Dim clipID As Integer = -1
            Dim vID As Integer = -1
            Dim doRefreshInfo As Boolean = True

            ' doRefreshInfo is cleared when the main window already shows a valid video item or
            ' the image list page. In that case the "All tags added" message appears only when
            ' more than 10 rows were processed.
            Select Case mediaType
                Case EZFPMediaType.eVideo
                    If frmMain.isValidVideoItem() Then
                        doRefreshInfo = False
                    End If
                Case EZFPMediaType.eImage
                    If iImagePage = IMAGE_PAGE_IMAGES Then doRefreshInfo = False
            End Select

            Dim addFailed As Boolean = False

            showCursor(1)
            elapsedTimerInit()

            Try
                Dim idx As Integer = 0

                For Each item As ListViewItem In ListView1.Items
                    importTags.Clear()

                    ' The row text is its 1-based position. The percentage uses floating division
                    ' and is rounded when stored as an Integer: row 1 of 3 gives 33, and row 2 of
                    ' 3 gives 67.
                    idx = item.Text
                    per = idx / total * 100
                    doUpdateHeaderCaption("Processing (" & per & "%) - " & idx & " of " & total)
                    frmMain.doUpdateMyTaskbarProgress(True, per, 100, "")

                    If item.Checked Then

                        ' Splitting on quote-space-quote keeps multi-word tags whole. The outer
                        ' quotes stay on the first and last pieces and are removed in the loop
                        ' below, so "Big Films" "Action" becomes Big Films and Action.
                        Dim tgs() As String = Split(item.SubItems(2).Text, """ """) 'list of tags

                        For Each tg As String In tgs
                            tg = formatTag(tg.ToString.Replace("""", ""), False).Trim
                            ' The Dictionary uses its default case-sensitive comparison, so the
                            ' duplicate check here only catches tags whose text is exactly the
                            ' same after formatting.
                            If tg.Length > 0 AndAlso importTags.ContainsKey(tg) = False Then
                                importTags.Add(tg, tg)
                            End If
                        Next

                        doAddImportTagsToUncategorized(add2Uncat, dq, importTags)

                        dv = item.SubItems(4).Text.Trim 'full name

                        'get/update info (video/image id and clip id)
                        Try
                            clipID = CInt(item.SubItems(5).Text)
                        Catch ex As Exception

                        End Try
                        Try
                            vID = CInt(item.SubItems(3).Text)
                        Catch ex As Exception

                        End Try

                        ' A failure on one row sets addFailed and the loop moves on to the next
                        ' row.
                        Try
                            doAddTagsToMediaItem(importTags, vID, dv, clipID, item.SubItems(1).Text.Trim, False)
                        Catch ex As Exception
                            addFailed = True
                        End Try

                    End If
                Next
            Catch ex As Exception
                addFailed = True
            End Try

            frmMain.doUpdateMyTaskbarProgress(False, 0, 0, "")
            doUpdateUncategorizedTagsAfterImport(add2Uncat, dq)

            ' With a single row, the info window is shown again for that item; a video clip id
            ' above -1 opens the chapters page for that clip. With several rows, the window is
            ' closed instead.
            If frmMediaInfo.Visible Then
                If total = 1 Then
                    Try
                        vID = CInt(ListView1.Items(0).SubItems(3).Text)
                    Catch ex As Exception

                    End Try

                    Select Case mediaType
                        Case EZFPMediaType.eVideo
                            Try
                                clipID = CInt(ListView1.Items(0).SubItems(5).Text)
                            Catch ex As Exception

                            End Try

                            If clipID > -1 Then
                                frmMain.showMovieInfoDialog("", False, False, False, False, -1, PageMediaInfoPage.pgChapters, vID, clipID, ListView1.Items(0).SubItems(1).Text.Trim, -1, False)
                            Else
                                frmMain.doShowMovieInfo(vID, -1, False)
                            End If
                        Case EZFPMediaType.eImage
                            frmMain.doShowImageInfoById(vID, -1)
                    End Select
                Else 'we are refreshing the top-most window so just close the dialog (as all tags have already been added)
                    frmMediaInfo.Close()
                End If
            End If

            doUpdateHeaderCaption("Parse filename and add as tags")
            showCursor(0)

            ' A failure message takes priority. Otherwise the success message appears when
            ' doRefreshInfo is set or more than 10 rows were processed.
            If addFailed Then
                frmEZFPMessageBox.showEZFPMsgBox("Some tags could not be added", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle.DefaultButton1, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            ElseIf doRefreshInfo = True Or (doRefreshInfo = False And total > 10) Then
                frmEZFPMessageBox.showEZFPMsgBox("All tags added", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.DefaultButton1, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks the path from the deepest folder upward and skips any segment containing ":", such as
    ''' a drive. It joins up to the number of folders chosen in cmboParseFolderLevel: empty means 1,
    ''' "All" means all of them, and text that is not a number also means 1. Example:
    ''' "C:\Movies\Action\2020\" with level 2 gives "2020:Action", or "2020 Action" when path
    ''' exclusions are applied. A level of 0 or less still returns the deepest folder, because the
    ''' check runs after a segment is added.
    ''' </summary>
    Private Function parseFolderByLevel(ByVal folder As String) As String
        ' The trailing separator is removed first so the last split element is not empty.
        If folder.EndsWith("\") Then folder = folder.Substring(0, folder.Length - 1)
        Dim arr() As String = folder.Split("\"c, "/"c)
        Dim val As String = ""
        Dim i As Integer = 0
        Dim level As Integer = 0
        Dim s As String = cmboParseFolderLevel.Text

        Select Case s
            Case ""
                i = 1
            Case "All"
                i = arr.Length + 1
            Case Else
                Try
                    i = CInt(cmboParseFolderLevel.Text)
                Catch ex As Exception
                    i = 1
                End Try
        End Select

        For idx As Integer = arr.Length - 1 To 0 Step -1
            If arr(idx).Contains(":") = False Then
                If val.Length > 0 Then val &= If(chkApplyExcPath.Checked = False, ":", " ") 'allow closer tags
                val &= arr(idx)
                level += 1
            End If
            If level >= i Then
                Exit For
            End If
        Next

        Return val.Trim
    End Function
    ''' <summary>
    ''' Replaces the quoted list with only the tags found among the known tags, matching the longest
    ''' run of words first. All quotes are removed, so multi-word tags are matched as separate
    ''' words. Starting from the first word, it tries all remaining words, then one fewer each time.
    ''' A match adds the stored tag once and moves past the matched words, and if even one word does
    ''' not match, that word is dropped. Example: words "big heist action" with the known tag "big
    ''' heist": "big heist action" fails, "big heist" matches, then "action" is tried alone. A null
    ''' searchCrit leaves the list unchanged; an empty searchCrit or an empty list gives "".
    ''' </summary>
    Private Sub onlyAllowExistingTags(ByRef tag As String)
        'match existing tags
        If IsNothing(searchCrit) = False Then
            Try 'to create existing tag string
                If searchCrit.Length > 0 And tag.Length > 0 Then
                    Dim bFound As Boolean = False
                    Dim s As String = ""
                    'remove quotations
                    s = tag.Replace(""" """, " ")
                    s = s.Replace("""", "")
                    Dim ts() As String = Split(s, " ")
                    Dim tc As Integer = ts.Length
                    Dim tval As String = ""
                    Dim tstr As String = ""

                    Do While s.Length > 0
                        tval = ""
                        For i As Integer = 0 To tc - 1
                            If tval.Length > 0 Then tval &= " "
                            tval &= ts(i).Trim
                        Next

                        'find the current tag value in existing criteria; load assignment and tagcat. determine if tag is existing
                        bFound = False
                        Dim tmatch As String = ""

                        For i As Integer = 0 To searchCrit.Count - 1
                            Dim txast As String = ""
                            doParseAssignmentAndTagCategory(txast, searchCrit(i).Item(1))
                            ' Only known tags assigned to the current media type ("M" for video,
                            ' "P" for image) or to both ("B") can match. Keys are looked up in
                            ' lowercase.
                            If (mediaType = EZFPMediaType.eVideo And txast = "M") Or (mediaType = EZFPMediaType.eImage And txast = "P") Or txast = "B" Then
                                If searchCrit(i).Contains(tval.ToLower) Then
                                    bFound = True
                                    tmatch = searchCrit(i).Item(tval.ToLower)
                                    Exit For
                                End If
                            End If
                        Next

                        If bFound Then 'add to existing tag list if enabled
                            'remove any duplicate tags from val list
                            If InStr(tstr, """" & tmatch & """") <= 0 Then
                                If tstr.Length > 0 Then tstr &= " "
                                tstr &= """" & tmatch & """"
                            End If
                            ' Moves past the matched words. When nothing is left, the loop ends
                            ' without splitting again.
                            s = Mid(s, tval.Length + 1).Trim
                            If s.Length > 0 Then
                                ts = Split(s, " ")
                                tc = ts.Length
                            End If
                        Else 'remove the last tag-term and try again
                            tc -= 1
                            If tc = 0 Then 'ok, we didn't find a value match so let's go to the next substring
                                s = Mid(s, tval.Length + 1).Trim
                                If s.Length > 0 Then
                                    ts = Split(s, " ")
                                    tc = ts.Length
                                End If
                            End If
                        End If
                    Loop
                    tag = tstr
                Else
                    tag = ""
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Saves the Boolean as its text "True" or "False". Load compares it in lowercase, so "False"
    ''' restores the box unchecked.
    ''' </summary>
    Private Sub chkUseExistingTags_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseExistingTags.CheckedChanged
        Dim cfgval As String = chkUseExistingTags.Checked
        Dim cfgparam As String = "parsefilenameuseexisting"
        setConfigValueByParam(cfgparam, cfgval)

        'refresh listview
        doUpdateListDisplay()
    End Sub
    Private Sub llUncheckAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        For Each item As ListViewItem In Me.ListView1.Items
            item.Checked = False
        Next
    End Sub
    Private Sub llCheckAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        For Each item As ListViewItem In Me.ListView1.Items
            item.Checked = True
        Next
    End Sub
    Private Sub txtFilenameReplaceChars_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtFilenameReplaceChars.LostFocus
        Dim cfgval As String = txtFilenameReplaceChars.Text
        Dim cfgparam As String = "filereplacechars"
        setConfigValueByParam(cfgparam, cfgval)
    End Sub

    Private Sub cbApply_Click(sender As System.Object, e As System.EventArgs) Handles cbApply.Click
        doUpdateListDisplay()
    End Sub

    Private Sub chkParseFilename_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkParseFilename.CheckedChanged
        doUpdateListDisplay()
    End Sub
    Private Sub chkParseFolder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkParseFolder.CheckedChanged
        doUpdateListDisplay()
    End Sub

    Private Sub chkApplyExcFilename_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkApplyExcFilename.CheckedChanged
        doUpdateListDisplay()
    End Sub

    Private Sub chkApplyExcPath_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkApplyExcPath.CheckedChanged
        doUpdateListDisplay()
    End Sub

    Private Sub cmboParseFolderLevel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboParseFolderLevel.SelectedIndexChanged
        doUpdateListDisplay()
    End Sub

    ''' <summary>
    ''' Only a double-click on the tag column (subitem 2) opens the edit box.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        'determine the subitem clicked
        Dim objPos As Point = ListView1.PointToClient(Control.MousePosition)
        Dim lvi As ListViewHitTestInfo = ListView1.HitTest(objPos)
        Dim i As Integer = lvi.Item.SubItems.IndexOf(lvi.SubItem)

        If i = 2 Then
            Dim s As String = lvi.Item.SubItems(2).Text
            Dim n As String = ""

            n = frmEZFPMessageBox.showEZFPInputBox("Modify tags:", "EazyFlixPix", s, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Me, 0, False, 0, False, 0, New Size, False, False, "", "", False)

            If frmEZFPMessageBox.UserCancel = False Then
                ' Quotes are added only at the two ends if they are missing, so typing Big" "Heist
                ' gives "Big" "Heist", and Big Heist becomes the single tag "Big Heist". An empty
                ' entry clears the tags for that row. Either way the row goes into editedItems, so
                ' a later re-parse keeps the edit.
                n = n.Trim
                If n.Length > 0 Then
                    If n.StartsWith("""") = False Then n = """" & n
                    If n.EndsWith("""") = False Then n &= """"
                End If
                lvi.Item.SubItems(2).Text = n
                If editedItems.Contains(lvi.Item.Index) = False Then
                    editedItems.Add(lvi.Item.Index, lvi.Item.Index)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the separator and parses the rows again, since the separator changes how both folders
    ''' and filenames are split.
    ''' </summary>
    Private Sub cmboTagSeparator_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboTagSeparator.SelectedIndexChanged
        Dim cfgval As String = cmboTagSeparator.Text
        Dim cfgparam As String = "filetagseparator"
        setConfigValueByParam(cfgparam, cfgval)

        doUpdateListDisplay()
    End Sub
    Private Sub frmParseFilenameToTags_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub
    Private Sub cbCheckall_Click(sender As System.Object, e As System.EventArgs) Handles cbCheckall.Click
        For Each item As ListViewItem In Me.ListView1.Items
            item.Checked = True
        Next
    End Sub
    Private Sub cbUncheckall_Click(sender As System.Object, e As System.EventArgs) Handles cbUncheckall.Click
        For Each item As ListViewItem In Me.ListView1.Items
            item.Checked = False
        Next
    End Sub
End Class
