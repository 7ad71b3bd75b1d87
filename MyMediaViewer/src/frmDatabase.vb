' Lists the known databases and lets the user add, create, delete, move, rename, compact, back up
' and switch between them, plus back up or restore custom images. Every change to the set of
' databases goes through the global g_ezfpDatabases dictionary, which is keyed by the file-name
' part. After a change, initMyDatabases saves that dictionary, re-initialises it and rebuilds the
' list view, whose item text is the full path. The checked list item marks the open database
' (ezfpDBName). Its connection in db is closed before its file is moved, renamed or deleted, and
' reopened afterwards.
Imports System.IO

Public Class frmDatabase
    Public openUserSelection As Boolean
    ''' <summary>
    ''' Holds the full path in doSwitchDB, compact and backup, but only the file-name part in
    ''' cbDeleteDB_Click; initDBList and the New menu reset it to empty.
    ''' </summary>
    Public selectedDB As String = ""
    ''' <summary>
    ''' Stays False while Load fills the controls, so setting the startup-prompt checkbox there does
    ''' not write the setting back.
    ''' </summary>
    Private isloaded As Boolean = False

    Private Sub frmDatabase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' cleanupAndUnload runs only when g_ApplicationExit is 2; any other value closes just this
        ' form.
        If g_ApplicationExit = 2 Then
            cleanupAndUnload("1", False)
        End If
    End Sub

    Private Sub frmDatabase_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        isloaded = False

        recolorMe()
        doPaintMyIcon()

        ' The checkbox shows the inverse of the stored BypassDBPrompt flag, and the CheckedChanged
        ' handler inverts it again when saving.
        chkShowDBPromptOnStarup.Checked = Not My.Settings.BypassDBPrompt

        Dim hasCustomThumbnails As Boolean = False
        ' Custom images count as present if the tag-image folder holds at least one subfolder;
        ' only when it does not is the thumbnail tool asked, so that second check is skipped
        ' whenever the first succeeds.
        If System.IO.Directory.Exists(LocalAppTagImageFolder) AndAlso System.IO.Directory.GetDirectories(LocalAppTagImageFolder).ToList.Count > 0 Then
            hasCustomThumbnails = True
        End If

        If hasCustomThumbnails = False Then
            hasCustomThumbnails = g_VideoThumbnailTools.hasCustomThumbnails()
        End If

        cbBackupCustomImages.Enabled = hasCustomThumbnails
        cbRestoreCustomImages.Enabled = hasCustomThumbnails

        isloaded = True
    End Sub

    Private Sub doPaintMyIcon()
        ' Static keeps the last colour between calls on this form, so the icon is recoloured only
        ' when the chosen colour changes.
        Static sForecolor As String = ""

        ' Uses the page-header forecolor when isLightColor returns True, otherwise the page-header
        ' backcolor, as a hex string without the leading '#'.
        Dim newColor As String = If(isLightColor(Nothing, False, 220) = True, g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor)

        If sForecolor <> newColor Then
            sForecolor = newColor

            ' White pixels of the resource image are replaced with the chosen colour; the result
            ' is cloned because the Using block disposes the bitmap it was copied from.
            Using bmp As Bitmap = doRecolorImage(My.Resources.ezfp_database, ColorTranslator.FromHtml("#ffffff"), ColorTranslator.FromHtml("#" & newColor), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                Me.picDatabase.Image = bmp.Clone
            End Using
        End If
    End Sub

    Private Sub cbOk_Click(sender As System.Object, e As System.EventArgs) Handles cbOk.Click
        Me.Close()
    End Sub

    Private Sub cbCancel_Click(sender As System.Object, e As System.EventArgs) Handles cbCancel.Click
        Me.Close()
    End Sub

    Private Sub cbDeleteDB_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteDB.Click
        If Me.lstvDatabases.SelectedItems.Count > 0 Then
            ' Here selectedDB is only the file-name part, which matches the cache folder name and
            ' the dictionary key; KillFiles below instead gets the full path from the item text.
            selectedDB = getSelectedDBName()

            ' A checked item is the open database, so the prompt adds an in-use warning and the
            ' connection is closed and disposed before the file is removed.
            Dim isChecked As Boolean = lstvDatabases.SelectedItems(0).Checked
            If frmEZFPMessageBox.showEZFPMsgBox(If(isChecked = True, "Database is currently is use!" & vbCrLf & vbCrLf, "") & "Delete <b>" & selectedDB & "</b>?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
                If isChecked = True Then
                    db.Connection.Close()
                    db.Dispose()
                End If

                If IO.Directory.Exists(LocalAppDataFolder & "\cache\" & selectedDB) Then
                    IO.Directory.Delete(LocalAppDataFolder & "\cache\" & selectedDB, True)
                End If

                KillFiles(lstvDatabases.SelectedItems(0).Text, False)

                If Not IsNothing(g_ezfpDatabases) AndAlso g_ezfpDatabases.ContainsKey(selectedDB) Then
                    g_ezfpDatabases.Remove(selectedDB)
                End If

                ' Deleting the open database leaves nothing connected, so the config is saved and
                ' End stops the application at once without running further form events; otherwise
                ' the list is simply rebuilt.
                If isChecked = True Then
                    saveDatabasesToConfig()

                    frmEZFPMessageBox.showEZFPMsgBox("EazyFlixPix will now exit", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End
                Else
                    Me.initMyDatabases()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the dictionary is written to config first, then re-initialised from it, then
    ''' the list is rebuilt from the result.
    ''' </summary>
    Public Sub initMyDatabases()
        saveDatabasesToConfig()
        doInitDatabases()
        initDBList()
    End Sub

    Public Sub initDBList()
        ' Called on its own (after an image backup) as well as from initMyDatabases, so it
        ' re-initialises the dictionary itself before reading it.
        doInitDatabases()

        selectedDB = ""
        lstvDatabases.Items.Clear()
        lstvDatabases.CheckBoxes = True
        Dim lstItem As ListViewItem
        For Each db As ezfpDatabases In g_ezfpDatabases.Values
            ' Item text is path and dbname joined with no separator added, and the path-based
            ' handlers below use this text as the file path.
            lstItem = lstvDatabases.Items.Add(db.path & db.dbname)
            ' Only the entry whose full path matches ezfpDBName, ignoring case, is checked; the
            ' ItemCheck handler keeps that one from being unchecked.
            lstItem.Checked = LCase(ezfpDBName).Equals(LCase(db.path & db.dbname))

            If File.Exists(db.path & db.dbname) Then
                ' A missing file still gets a row, with an empty size column.
                lstItem.SubItems.Add(convertNumbertoData(GetFileSize(db.path & db.dbname)))
            Else
                lstItem.SubItems.Add("")
            End If
        Next
    End Sub

    Private Sub cbNewDB_Click(sender As System.Object, e As System.EventArgs) Handles cbNewDB.Click
        popupAddDatabase.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub cbSelectDB_Click(sender As System.Object, e As System.EventArgs) Handles cbSelectDB.Click
        doSwitchDB()
    End Sub

    Private Sub frmDatabase_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

    Private Sub cbCompactDB_Click(sender As System.Object, e As System.EventArgs) Handles cbCompactDB.Click
        If lstvDatabases.SelectedItems.Count > 0 Then
            ' With nothing selected, compact and backup fall back to the open database, and
            ' compact is then told it is in use (True).
            selectedDB = lstvDatabases.SelectedItems(0).Text
        Else
            selectedDB = ezfpDBName
        End If

        doPromptCompactDB(selectedDB, If(lstvDatabases.SelectedItems.Count > 0, lstvDatabases.SelectedItems(0).Checked, True))
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub cbBackupDatabase_Click(sender As System.Object, e As System.EventArgs) Handles cbBackupDatabase.Click
        If Me.lstvDatabases.SelectedItems.Count > 0 Then
            selectedDB = lstvDatabases.SelectedItems(0).Text
        Else
            selectedDB = ezfpDBName
        End If

        doBackupDatabase(selectedDB, True, Me)
    End Sub

    Private Sub FileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FileToolStripMenuItem.Click
        OpenFileDialog1.InitialDirectory = LocalAppDataFolder
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' An already listed file is refused; otherwise it is added by folder and file name and
            ' the list is saved and rebuilt.
            If doesDatabaseAlreadyExist(OpenFileDialog1.FileName, False) Then
                frmEZFPMessageBox.showEZFPMsgBox("Database already exists.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            Else
                doAddDBToGlobalObject(splitFileAndPath(OpenFileDialog1.FileName, True), splitFileAndPath(OpenFileDialog1.FileName, False))

                Me.initMyDatabases()
            End If
        End If
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewToolStripMenuItem.Click
        selectedDB = ""
        doCreateNewDB(True)
    End Sub

    Private Sub cbMoveDatabase_Click(sender As System.Object, e As System.EventArgs) Handles cbMoveDatabase.Click
        If lstvDatabases.SelectedItems.Count > 0 Then
            If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
                If File.Exists(lstvDatabases.SelectedItems(0).Text) Then
                    ' The target keeps the same file name in the chosen folder, so the dictionary
                    ' key and cache folder name are unchanged by the move.
                    Dim strFilename As String = addSlash(frmFolderBrowser.txtSelectedFolder.Text) & getSelectedDBName()
                    If File.Exists(strFilename) Then
                        frmEZFPMessageBox.showEZFPMsgBox("Database already exists in this folder", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                        Exit Sub
                    Else
                        Dim dbChecked As Boolean = lstvDatabases.SelectedItems(0).Checked

                        ' A target equal to the current path, ignoring case, is reported as
                        ' already existing instead of moving the file onto itself.
                        If String.Compare(lstvDatabases.SelectedItems(0).Text, strFilename, StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                            frmMain.displayStatus("Moving: " & getSelectedDBName() & "...", False, -1, False)
                            Try
                                If dbChecked = True Then
                                    db.Connection.Close()
                                End If

                                File.Move(lstvDatabases.SelectedItems(0).Text, strFilename)

                                ' getSelectedDBName still reads the old list item here because the
                                ' list is rebuilt only later, in initMyDatabases.
                                If g_ezfpDatabases.ContainsKey(getSelectedDBName) Then
                                    g_ezfpDatabases.Remove(getSelectedDBName)
                                End If
                                doAddDBToGlobalObject(splitFileAndPath(strFilename, True), splitFileAndPath(strFilename, False))
                                If dbChecked = True Then
                                    ' ezfpDBName must hold the new path before initMyDatabases so
                                    ' the rebuilt list checks the moved entry, and before
                                    ' connectDatabase reopens it.
                                    ezfpDBName = strFilename
                                End If
                                initMyDatabases()

                                If dbChecked = True Then
                                    connectDatabase(db, False)
                                End If

                                frmMain.displayStatus("", False, -1, False)

                                frmEZFPMessageBox.showEZFPMsgBox("Database has been moved to <b>" & frmFolderBrowser.txtSelectedFolder.Text & "</b>", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

                            Catch ex As Exception
                                frmMain.displayStatus("", False, -1, False)

                                ' If the move failed after the connection was closed, the open
                                ' database is reconnected so the application keeps a working
                                ' connection.
                                If dbChecked = True AndAlso db.Connection.State <> System.Data.ConnectionState.Open Then
                                    connectDatabase(db, False)
                                End If

                                frmEZFPMessageBox.showEZFPMsgBox("Error moving database!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            End Try
                        Else
                            frmEZFPMessageBox.showEZFPMsgBox("Database already exists in this folder", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            Exit Sub
                        End If
                    End If
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & getSelectedDBName() & "</b> not found", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If
        End If
    End Sub

    Private Sub cbShowInExplorer_Click(sender As System.Object, e As System.EventArgs) Handles cbShowInExplorer.Click
        If lstvDatabases.SelectedItems.Count > 0 Then
            ' The path is wrapped in quotes so Explorer's /select switch accepts paths containing
            ' spaces.
            System.Diagnostics.Process.Start("explorer.exe", "/select,""" & lstvDatabases.SelectedItems(0).Text & """")
        End If
    End Sub

    'rename database
    Private Sub cbRenameDatabase_Click(sender As System.Object, e As System.EventArgs) Handles cbRenameDatabase.Click
        If lstvDatabases.SelectedItems.Count > 0 Then
            If File.Exists(lstvDatabases.SelectedItems(0).Text) Then
                Dim strName As String = frmEZFPMessageBox.showEZFPInputBox("New database name:", "Rename database", Path.GetFileNameWithoutExtension(lstvDatabases.SelectedItems(0).Text), vbInformation, vbOKCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
                If strName.Trim.Length > 0 Then
                    ' Invalid file characters are stripped and ".sdf" is appended, so typing
                    ' "Movies" gives "Movies.sdf" in the same folder as the old file.
                    strName = stripInvalidFileChars(strName, True, True) & ".sdf"
                    ' A name equal to the current one, ignoring case, ends the handler without any
                    ' message.
                    If String.Compare(getSelectedDBName(), strName, StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                        ' Check if the selected file name already exists 
                        If Not doesDatabaseAlreadyExist(strName, True) Then
                            Dim origName As String = strName
                            ' origName keeps the bare file name for the setting and cache folder,
                            ' while strName becomes the full path in the old file's folder.
                            strName = addSlash(splitFileAndPath(lstvDatabases.SelectedItems(0).Text, True).ToString) & strName

                            If Not File.Exists(strName) Then
                                Dim dbChecked As Boolean = lstvDatabases.SelectedItems(0).Checked

                                frmMain.displayStatus("Renaming: " & getSelectedDBName() & "...", False, -1, False)
                                Try
                                    If dbChecked = True Then
                                        db.Connection.Close()
                                    End If

                                    ' rename original file to new file name
                                    File.Move(lstvDatabases.SelectedItems(0).Text, strName)

                                    ' check if a cache folder with this name exists, if it does then rename it to the new name, if it exists
                                    If Directory.Exists(LocalAppDataFolder & "\cache\" & splitFileAndPath(getSelectedDBName(), False).Trim) Then
                                        ' The cache folder is named after the file-name part, so
                                        ' it is renamed along with the file; the old name still
                                        ' comes from the selected item, whose text has not changed
                                        ' yet.
                                        Directory.Move(LocalAppDataFolder & "\cache\" & splitFileAndPath(getSelectedDBName(), False).Trim, LocalAppDataFolder & "\cache\" & splitFileAndPath(strName, False).Trim)
                                    End If

                                    If dbChecked = True Then
                                        ' The default-database setting stores the file name only,
                                        ' while ezfpDBName takes the full path; the cache and clip
                                        ' folders are repointed before reconnecting.
                                        My.Settings.defaultUserDatabase = origName
                                        My.Settings.Save()

                                        ezfpDBName = strName
                                        ezfpCacheFolder = LocalAppDataFolder & "\cache\" & origName
                                        ezfpVideoClipFolder = ezfpCacheFolder & "\ccache\"
                                        connectDatabase(db, False)
                                    End If

                                    ' Remove the old global item
                                    If g_ezfpDatabases.ContainsKey(getSelectedDBName) Then
                                        ' This removal relies on the list still showing the old
                                        ' path; after initMyDatabases the selected item no longer
                                        ' refers to it.
                                        g_ezfpDatabases.Remove(getSelectedDBName)
                                    End If

                                    ' Add the new database item to the  global variable
                                    doAddDBToGlobalObject(splitFileAndPath(strName, True), splitFileAndPath(strName, False))
                                    Me.initMyDatabases()

                                    frmMain.displayStatus("", False, -1, False)

                                    frmEZFPMessageBox.showEZFPMsgBox("Database has been renamed to <b>" & splitFileAndPath(strName, False) & "</b>", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                                Catch ex As Exception
                                    frmMain.displayStatus("", False, -1, False)

                                    frmEZFPMessageBox.showEZFPMsgBox("Error renaming database!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                                End Try
                            Else
                                frmEZFPMessageBox.showEZFPMsgBox("Database already exists.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                                Exit Sub
                            End If
                        Else
                            frmEZFPMessageBox.showEZFPMsgBox("Database already exists.", vbExclamation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                            Exit Sub
                        End If
                    End If
                End If
            Else
                frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & getSelectedDBName() & "</b> not found", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    Private Sub lstvDatabases_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles lstvDatabases.ItemCheck
        ' ItemCheck fires before the check state changes: an attempt to uncheck the open database
        ' is reverted, and checking any other item selects it and tries to switch.
        If LCase(ezfpDBName).Equals(LCase(lstvDatabases.Items(e.Index).Text)) Then
            e.NewValue = CheckState.Checked
        Else
            ' Selecting the item first is required because doSwitchDB works only on the selected
            ' item, which at this point still reads as unchecked.
            lstvDatabases.Items(e.Index).Selected = True

            doSwitchDB()
        End If
    End Sub

    ''' <summary>
    ''' Sets DialogResult to OK only for a selected, unchecked item whose file exists, leaving its
    ''' full path in selectedDB; every other case sets None so the dialog stays open.
    ''' </summary>
    Private Sub doSwitchDB()
        If lstvDatabases.SelectedItems.Count > 0 Then
            If lstvDatabases.SelectedItems(0).Checked = False Then
                If File.Exists(lstvDatabases.SelectedItems(0).Text) = False Then
                    frmEZFPMessageBox.showEZFPMsgBox("Database <b>" & lstvDatabases.SelectedItems(0).Text & "</b> not found", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Exit Sub
                Else
                    selectedDB = lstvDatabases.SelectedItems(0).Text
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Function getSelectedDBName() As String
        Dim tRet As String = ""

        If lstvDatabases.SelectedItems.Count > 0 Then
            ' Returns the file-name part of the selected item's path, or an empty string when
            ' nothing is selected.
            tRet = splitFileAndPath(lstvDatabases.SelectedItems(0).Text, False)
        End If

        Return tRet
    End Function

    Private Sub cbBackupCustomImages_Click(sender As Object, e As EventArgs) Handles cbBackupCustomImages.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Backup custom tag and video thumbnail images?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            ' Thumbnails are backed up before tag images; the list is then rebuilt so the size
            ' column reflects the database after the backup.
            doBackupCustomVideoThumbnailImages(Me, False)
            doBackupTagImages(Me, False)

            initDBList()

            frmEZFPMessageBox.showEZFPMsgBox("Custom images have been backed up to the database.", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub cbRestoreCustomImages_Click(sender As Object, e As EventArgs) Handles cbRestoreCustomImages.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Restore custom tag and video thumbnail images?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            ' Restores thumbnails then tag images; the list is not rebuilt here, unlike after a
            ' backup.
            doRestoreCustomVideoThumbnailImages(Me)
            doRestoreTagImages(Me)

            frmEZFPMessageBox.showEZFPMsgBox("Custom images have been restored.", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub chkShowDBPromptOnStarup_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowDBPromptOnStarup.CheckedChanged
        ' The guard skips the save triggered while Load sets the checkbox, so only user changes
        ' are stored.
        If isloaded = True Then
            My.Settings.BypassDBPrompt = Not chkShowDBPromptOnStarup.Checked
            My.Settings.Save()
        End If
    End Sub
End Class
