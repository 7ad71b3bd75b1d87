' Handles the file-level actions of the main form's video and picture views: the shell properties
' dialog, changing file timestamps, and renaming files. Each date or rename action takes its file
' list from the current selection or the current picture. It changes the files on disk, writes the
' new value to the movies, pictures or keyword tables through ExecSQL, and then updates the grid
' and the HTML in WebBrowser1 or WebBrowser2. The frmEZFPProcessFiles dialog is a shared instance
' that each date handler clears and fills again before showing it. The rename methods raise
' g_bypassKeyboardShortcuts while the name prompt is open and lower it when they finish.
Imports System.IO
Imports System.Runtime.InteropServices
Imports MyMediaViewer.module2

Partial Public Class frmMain
    Inherits EZFPExtendedForm


    Public Sub doOpenFilePropertiesDialog(ByVal filename As String)
        Dim sei As New SHELLEXECUTEINFO()
        ' ShellExecuteEx reads cbSize to know the size of the structure, so it must be set before
        ' the call.
        sei.cbSize = Marshal.SizeOf(sei)
        sei.lpVerb = "properties"
        sei.lpFile = filename
        sei.nShow = 5
        ' SEE_MASK_INVOKEIDLIST lets the "properties" verb be run through the shell's item context
        ' menu rather than as a registered program.
        sei.fMask = SEE_MASK_INVOKEIDLIST
        If ShellExecuteEx(sei) = False Then
            frmEZFPMessageBox.showEZFPMsgBox("Unable to open file properties dialog.",
                                        MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

    End Sub

    Private Sub FilePropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilePropertiesToolStripMenuItem.Click
        If videogrid_getSelectedGridRowsCount() > 0 Then
            ' Only the first selected video is used, even when several are selected; fullpath is
            ' joined directly to filename, so it must already end with a path separator.
            doOpenFilePropertiesDialog(g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename)
        End If
    End Sub

    Private Sub FilePropertiesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles FilePropertiesToolStripMenuItem1.Click
        ' The picture context menu handler takes a numeric code, and 13 selects its properties
        ' action.
        handlePictureContextMenu(13)
    End Sub

    Private Sub ChangeDatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeDatesToolStripMenuItem.Click
        If g_isLicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If
        ' The shared dialog keeps rows from its last use, so the list is cleared before it is
        ' filled again.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        Dim i As Integer
        For i = 0 To g_videoSelectedParams.Count - 1
            ' Items are read in key order, and each path is built as fullpath followed by
            ' filename, the same way as in the properties handler.
            Dim p As videoSelectedParams = g_videoSelectedParams.Item(g_videoSelectedParams.Keys(i))
            frmEZFPProcessFiles.doAddFileToList(p.fullpath & p.filename, 0, "")
        Next
        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then
            ' The pickers show the timestamps of the first listed file only, and whatever values
            ' the user confirms are applied to every file in the list.
            frmEZFPProcessFiles.dtpCreated.Value = System.IO.File.GetCreationTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.dtpAccessed.Value = System.IO.File.GetLastAccessTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.dtpModified.Value = System.IO.File.GetLastWriteTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.initMe(5, "Change the created, modified and accessed dates below", "Change file dates", "", True, "")
            If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                showCursor(1)
                For Each lv As Object In frmEZFPProcessFiles.lvwProcessFiles.Items
                    ' Column 3 of each row holds the video ID as text, and it is converted to
                    ' Integer here; lv is typed as Object, so SubItems is resolved at run time.
                    Dim videoid As Integer = lv.SubItems(3).text
                    Dim fn As String = lv.Text
                    displayStatus("Updating: " & fn & "...", False, -1, False)
                    Dim fi As New System.IO.FileInfo(fn)
                    ' The read-only flag is removed before the timestamps are written, and it
                    ' stays removed after the loop.
                    If fi.Attributes And IO.FileAttributes.ReadOnly Then
                        fi.Attributes = fi.Attributes And Not IO.FileAttributes.ReadOnly
                    End If
                    System.IO.File.SetCreationTime(fn, frmEZFPProcessFiles.dtpCreated.Value)
                    System.IO.File.SetLastAccessTime(fn, frmEZFPProcessFiles.dtpAccessed.Value)
                    System.IO.File.SetLastWriteTime(fn, frmEZFPProcessFiles.dtpModified.Value)

                    ' Only the created date is stored in the database filedate column; the
                    ' accessed and modified dates change on disk only.
                    ExecSQL("UPDATE movies SET filedate = {0} where ID = {1}", frmEZFPProcessFiles.dtpCreated.Value, videoid)
                    videogrid_doUpdateData(videoid, videogrid_getIndexById(videoid, False), "filedate", frmEZFPProcessFiles.dtpCreated.Value)
                    ' The grid row and the page elements with class ezfp_<id>_filedate both show
                    ' the new created date as a short date string.
                    execJSScript(WebBrowser1, "$('.ezfp_" & videoid & "_filedate').text('" & frmEZFPProcessFiles.dtpCreated.Value.ToShortDateString & "');", False)
                Next
                showCursor(0)
                displayStatus("", False, -1, False)
                doShowEZFPInfoMessage("File dates changed successfully", Me.WebBrowser1, False, "", False, False)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Reloads the video page using the first matching source: the active search criteria, then the
    ''' saved search named in g_MovieSavedSearch, then a full refresh of the recordset.
    ''' </summary>
    Private Sub doReloadVideoPage()
        If bHasVideoSearchCriteria = True Then
            performMediaSearch(False)
        Else
            If g_MovieSavedSearch <> "" Then
                doMovieSavedSearch(g_MovieSavedSearch, 1)
            Else
                refreshVideoRecordset(False, True)
            End If
        End If
    End Sub
    Private Sub ChangeFileDatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeFileDatesToolStripMenuItem.Click
        'changes the create, modified, or accessed dates on one or more image files
        If g_isLicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If
        ' The list is cleared before the selection check, so when nothing is selected and gPicture
        ' is empty, the dialog is left empty and nothing else happens.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        'check to see if any images are selected
        If getSelectedImages_Count() > 0 Then
            'if so, add to list
            For Each r As pictures In tblPictures.FindAll(Function(t) t.selected = True)
                ' Type code 1 marks these rows as pictures; the video handler adds its rows with
                ' 0.
                frmEZFPProcessFiles.doAddFileToList(r.fullpath & r.filename, 1, "")
            Next
        Else
            'if not, check for a single image being displayed
            If gPicture <> "" Then
                ' When no grid images are selected, the single picture being viewed is used;
                ' gPicture already holds its full path.
                frmEZFPProcessFiles.doAddFileToList(gPicture, 1, "")
            Else
                Exit Sub
            End If
        End If

        'open dates form
        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then
            ' As in the video handler, the first file's timestamps seed the pickers, and the
            ' chosen values are written to all listed files.
            frmEZFPProcessFiles.dtpCreated.Value = System.IO.File.GetCreationTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.dtpAccessed.Value = System.IO.File.GetLastAccessTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.dtpModified.Value = System.IO.File.GetLastWriteTime(frmEZFPProcessFiles.lvwProcessFiles.Items(0).Text)
            frmEZFPProcessFiles.initMe(5, "Change the created, modified and accessed dates below", "Change file dates", "", True, "")
            If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                showCursor(1)
                For Each lv As Object In frmEZFPProcessFiles.lvwProcessFiles.Items
                    Dim fn As String = lv.Text
                    Dim path As String = lv.subitems(1).text
                    Dim ext As String = lv.subitems(2).text
                    ' Column 3 holds the picture ID as text; ExecSQL and the grid update receive
                    ' this string unchanged.
                    Dim pictureID As String = lv.subitems(3).text
                    displayStatus("Updating: " & fn & "...", False, -1, False)
                    Dim fi As New System.IO.FileInfo(fn)
                    If fi.Attributes And IO.FileAttributes.ReadOnly Then
                        fi.Attributes = fi.Attributes And Not IO.FileAttributes.ReadOnly
                    End If
                    System.IO.File.SetCreationTime(fn, frmEZFPProcessFiles.dtpCreated.Value)
                    System.IO.File.SetLastAccessTime(fn, frmEZFPProcessFiles.dtpAccessed.Value)
                    System.IO.File.SetLastWriteTime(fn, frmEZFPProcessFiles.dtpModified.Value)

                    ExecSQL("UPDATE pictures SET filedate = {0} where ID = {1}", frmEZFPProcessFiles.dtpCreated.Value, pictureID)

                    ' Backslashes are doubled first so the backslashes added by the next two
                    ' replacements are not doubled again; for example, a'b becomes a\'b, which
                    ' fits inside the single-quoted JavaScript literal below.
                    Dim dd As String = Replace(frmEZFPProcessFiles.dtpCreated.Value.ToShortDateString, "\", "\\")
                    dd = Replace(dd, "'", "\'")
                    dd = Replace(dd, """", "\""")
                    ' The try/catch in the script keeps a page without matching _advdate elements
                    ' from raising a script error.
                    execJSScript(WebBrowser2, "try{$('." & pictureID & "_advdate').each(function(){$(this).html('" & dd & "');});}catch(e){}")
                    picturegrid_doUpdateData(pictureID, "filedate", frmEZFPProcessFiles.dtpCreated.Value, False)
                    ' The display is sorted again by filedate for every file, inside the loop.
                    doApplyImageSortToDisplay("filedate", False)
                Next
                doShowEZFPInfoMessage("File dates changed successfully", Me.WebBrowser2, False, "", False, False)
                showCursor(0)
                displayStatus("", False, -1, False)
            End If
        End If

    End Sub

    Private Sub InvertSelectionToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InvertSelectionToolStripMenuItem1.Click
        doInvertImageSelection()
    End Sub

    Private Sub SelectAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SelectAllToolStripMenuItem1.Click
        doSelectAllPictures()
    End Sub

    Private Sub RenamePictureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenamePictureToolStripMenuItem.Click
        ' View 1 renames through the form's own input box, while views 2 and 3 set a page flag and
        ' click an element in the page so its inline editor starts; any other view value does
        ' nothing.
        Select Case imagePageView
            Case 1
                'grid view
                doRenameImage("", "", True, False)
            Case 2
                'image set view
                execJSScript(Me.WebBrowser2, "ezfp_background_edit = true; $('#" & currentPictureID & "_imgn').click();", False)
            Case 3
                'single set view
                execJSScript(Me.WebBrowser2, "ezfp_background_edit = true; $('#g" & currentPictureID & "_filename').click();", False)
        End Select
    End Sub
    Public Sub doRenameVideo(ByVal fpath As String, ByVal fname As String, ByVal idx As Integer, ByVal movieID As String, Optional ByVal inNewMovieName As String = "", Optional ByVal updateUI As Boolean = True, Optional ByVal skipExistingFileCheck As Boolean = False)
        'renames a video
        If g_isLicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If
        ' Set while the input box is open so that typed text is not taken as keyboard shortcuts;
        ' it is cleared at the end of the method whatever the outcome.
        g_bypassKeyboardShortcuts = True

        Dim fn_ext As String = Path.GetExtension(fname)
        Dim fn_noext As String = Path.GetFileNameWithoutExtension(fname)

        Dim newMovieName As String = ""
        ' A name passed by the caller skips the prompt, which lets batch callers rename without
        ' interaction.
        If inNewMovieName.Length > 0 Then
            newMovieName = inNewMovieName
        Else
            newMovieName = Trim(frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this video:", "Rename video", fn_noext, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, New Size(), False, False, "", "", False))
        End If

        ' The comparison ignores case, so a change that only alters letter case is treated as no
        ' change; it also runs before invalid characters are stripped, so an input of cl?ip for
        ' the file clip passes this check and becomes clip again after stripping.
        If newMovieName <> "" And LCase(newMovieName) <> LCase(fn_noext) Then
            Dim filenameInvalidChars() As Char
            filenameInvalidChars = Path.GetInvalidFileNameChars()
            Dim character As Char
            Dim i As Integer
            For i = 0 To filenameInvalidChars.Length - 1
                character = filenameInvalidChars(i)
                If newMovieName.Contains(character) Then
                    ' Every character that Path.GetInvalidFileNameChars reports is removed rather
                    ' than replaced; for example, a:b becomes ab.
                    newMovieName = Replace(newMovieName, character, "")
                End If
            Next

            ' The old name is passed without its extension and the extension separately, so the
            ' new name gets the original extension back.
            doEZFPRenameVideo(fpath, fn_noext, newMovieName, fn_ext, movieID, updateUI, skipExistingFileCheck)

        End If
        g_bypassKeyboardShortcuts = False

    End Sub
    Public Sub doRenameImage(Optional oldImageName As String = "", Optional newImageName As String = "", Optional updateUI As Boolean = True, Optional skipExistingFileCheck As Boolean = False)
        'renames an image
        If g_isLicenseRestricted Then
            showLicenseRestrictedMessage()
            Exit Sub
        End If
        ' A blank old name means the picture with the current ID is used; either way, the result
        ' overwrites the shared gPicture.
        If oldImageName.Trim.Length <= 0 Then
            gPicture = getPictureFromCurrentID()
        Else
            gPicture = oldImageName
        End If
        ' When no picture can be found, the method returns without prompting and leaves the
        ' shortcut flag unchanged.
        If gPicture.Trim.Length <> 0 Then
            g_bypassKeyboardShortcuts = True

            Dim fext As String = Path.GetExtension(gPicture)
            Dim fn_noext As String = Path.GetFileNameWithoutExtension(gPicture)
            Dim fpath As String = splitFileAndPath(gPicture, True)
            Dim fn As String = splitFileAndPath(gPicture, False)
            ' The database ID is looked up from the folder and the file name, with the name
            ' including its extension.
            Dim pictureID As String = getPictureIDByName(fpath, fn)
            Dim newPictureName As String = ""
            If newImageName.Length > 0 Then
                newPictureName = newImageName
            Else
                newPictureName = Trim(frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this image:", "Rename image", fn_noext, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, New Size(), False, False, "", "", False))
            End If

            If newPictureName <> "" And LCase(newPictureName) <> LCase(fn_noext) Then
                Dim filenameInvalidChars() As Char
                filenameInvalidChars = Path.GetInvalidFileNameChars()
                Dim character As Char
                Dim i As Integer
                For i = 0 To filenameInvalidChars.Length - 1
                    character = filenameInvalidChars(i)
                    If newPictureName.Contains(character) Then
                        newPictureName = Replace(newPictureName, character, "")
                    End If
                Next

                ' Here the old name still includes its extension, while the new name does not;
                ' doEZFPRenameImage joins pfullpath to oldPictureName as given and appends ext
                ' only to the new name.
                doEZFPRenameImage(fpath, fn, newPictureName, fext, pictureID, updateUI, skipExistingFileCheck)

            End If
            g_bypassKeyboardShortcuts = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the new name is found on disk and both tables were updated. Any
    ''' exception leaves it False, with a message when updateUI is True.
    ''' </summary>
    Public Function doEZFPRenameImage(ByRef pfullpath As String, ByRef oldPictureName As String, ByRef newPictureName As String, ByRef ext As String, ByRef pictureID As Integer, updateUI As Boolean, Optional ByVal skipExistingFileCheck As Boolean = False) As Boolean
        Dim status As Boolean = False
        ' When skipExistingFileCheck is True, this check is skipped, and a missing old file goes
        ' on to the database update below.
        If Not File.Exists(pfullpath & oldPictureName) And Not skipExistingFileCheck Then
            If updateUI = True Then frmEZFPMessageBox.showEZFPMsgBox("File not found!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            ' The target name must not already exist unless the check is skipped; otherwise the
            ' method only reports a name clash and returns False.
            If Not File.Exists(pfullpath & newPictureName & ext) Or skipExistingFileCheck = True Then
                Try
                    ' The rename happens only when the old file is still there, so a skipped check
                    ' with a missing source can still update the database if the new name already
                    ' exists.
                    If File.Exists(pfullpath & oldPictureName) Then
                        Rename(pfullpath & oldPictureName, pfullpath & newPictureName & ext)
                    End If
                    'check to see if the renamed file still exists. If not permission was denied:
                    If Dir(pfullpath & newPictureName & ext, FileAttribute.Hidden + FileAttribute.ReadOnly) <> "" Then
                        ExecSQL("UPDATE pictures SET filename = {0} where ID = {1}", newPictureName & ext, pictureID)
                        ' Keyword rows for pictures store the full new path in the keyword column
                        ' and the bare new name in filename; they are matched on the picture media
                        ' type and the picture ID.
                        ExecSQL("UPDATE keyword SET keyword = {0}, filename = {1} where type = {2} AND remoteid = {3}", pfullpath & newPictureName & ext, newPictureName & ext, mediaTypes.picture, pictureID)

                        If updateUI = True Then
                            ' The caption shows the extension only when
                            ' chkAlwaysShowMediaExtension is set; it uses the same escaping as the
                            ' other strings built for the injected scripts.
                            Dim str As String = Replace(If(g_imageDisplayObject.chkAlwaysShowMediaExtension, Path.GetFileName(newPictureName & ext), Path.GetFileNameWithoutExtension(newPictureName & ext)), "\", "\\")
                            str = Replace(str, "'", "\'")
                            str = Replace(str, """", "\""")
                            execJSScript(Me.WebBrowser2, "try{$('." & pictureID & "_advpicturename').each(function(){$(this).html('" & str & "');});}catch(e){}", False)

                            str = Replace(newPictureName & ext, "\", "\\")
                            str = Replace(str, "'", "\'")
                            str = Replace(str, """", "\""")
                            execJSScript(Me.WebBrowser2, "try{$('#ezfp_" & pictureID & "_filename').text('" & str & "');}catch(e){}", False)
                            ' gPicture now points at the renamed file, so later actions on the
                            ' current picture use the new path.
                            gPicture = pfullpath & newPictureName & ext

                            str = Replace(gPicture, "\", "\\")
                            str = Replace(str, "'", "\'")
                            str = Replace(str, """", "\""")

                            ' The colorbox link keeps the full path in href, and its title is set
                            ' to the bare file name below.
                            execJSScript(Me.WebBrowser2, "try{$('#" & pictureID & "_cbx').attr(""href"", """ & str & """);}catch(e){}", False)
                            execJSScript(Me.WebBrowser2, "try{$('." & pictureID & "_advpicturename').attr(""title"", """ & str & """);}catch(e){}", False)

                            str = Replace(Path.GetFileName(gPicture), "\", "\\")
                            str = Replace(str, "'", "\'")
                            str = Replace(str, """", "\""")
                            execJSScript(Me.WebBrowser2, "try{$('#" & pictureID & "_cbx').attr(""title"", """ & str & """);}catch(e){}", False)

                            ' Colorbox is set up again after the href and title attributes change.
                            execJSScript(Me.WebBrowser2, "initColorbox();", False)
                            picturegrid_doUpdateData(pictureID, "filename", newPictureName & ext, False)
                            ' Sorting again by filename moves the renamed picture into its new
                            ' place in the display.
                            doApplyImageSortToDisplay("filename", False)
                        End If
                        status = True
                    End If

                Catch ex As Exception
                    If updateUI = True Then frmEZFPMessageBox.showEZFPMsgBox("Unable to rename file: " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End Try
            Else
                If updateUI = True Then frmEZFPMessageBox.showEZFPMsgBox("Filename already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
        Return status
    End Function
    Private Function getVideoClipObjectById(id As Integer) As ezfpVideoObject
        ' Builds a separate object from the nine listed fields of the entry stored under id; any
        ' other fields of ezfpVideoObject are not copied.
        Return New ezfpVideoObject With {
            .isclip = g_ezfpVideoObject(id).isclip,
            .videoid = g_ezfpVideoObject(id).videoid,
            .videoname = g_ezfpVideoObject(id).videoname,
            .checksum = g_ezfpVideoObject(id).checksum,
            .clipid = g_ezfpVideoObject(id).clipid,
            .clipname = g_ezfpVideoObject(id).clipname,
            .starttime = g_ezfpVideoObject(id).starttime,
            .endtime = g_ezfpVideoObject(id).endtime,
            .playlistid = g_ezfpVideoObject(id).playlistid
            }
    End Function
    ''' <summary>
    ''' Rebuilds the dictionary in its current key order, placing id2's entry where id1 was and
    ''' id1's entry where id2 was; each key still maps to its own object. For example, keys in the
    ''' order 3, 7, 9 with swap(3, 9) come out as 9, 7, 3.
    ''' </summary>
    Private Sub swapVideoClipObjects(ByVal id1 As Integer, ByVal id2 As Integer)
        Dim clip1 As ezfpVideoObject = getVideoClipObjectById(id1)
        Dim clip2 As ezfpVideoObject = getVideoClipObjectById(id2)
        Dim n As New Dictionary(Of Integer, ezfpVideoObject)
        With n
            Dim i As Integer
            For i = 0 To g_ezfpVideoObject.Count - 1
                If id1 = g_ezfpVideoObject.Keys(i) Then
                    n.Add(id2, clip2)
                ElseIf id2 = g_ezfpVideoObject.Keys(i) Then
                    n.Add(id1, clip1)
                Else
                    n.Add(g_ezfpVideoObject.Keys(i), g_ezfpVideoObject(g_ezfpVideoObject.Keys(i)))
                End If
            Next
        End With
        ' The shared field is replaced with the new dictionary, so code that still holds the old
        ' instance sees the old order.
        g_ezfpVideoObject = n
    End Sub
End Class
