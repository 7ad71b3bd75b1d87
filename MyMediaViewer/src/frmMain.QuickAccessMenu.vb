' Keeps a list of quick-access image folders and shares one menu built from it among many menus.
' The folder paths are loaded from the qa_imagefolders table into ezfpQuickAccessImageFolders. A
' single QA_CustomizableContextMenuStrip is then built from that list and attached as the dropdown
' of menu items on several forms, and each of those items gets a different qaMenuCommands value in
' its cmd. When a folder is renamed, the code updates the table first and then reloads the list,
' and reloading always rebuilds the menu. The rest of the file copies a media record and its
' metadata under a new ID, drives taskbar progress, handles custom-thumbnail menu clicks, and
' trims menu margins.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports MadMilkman.Ini
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.Text.RegularExpressions
Imports Ionic.Zip
Imports System.Security.Permissions

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Friend WithEvents TagThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Declared as EZFP_ToolStripMenuItem rather than a plain ToolStripMenuItem because
    ''' doBuildQAMenu assigns its cmd property.
    ''' </summary>
    Friend WithEvents TagImageFromQuickAccessToolStripMenuItem As EZFP_ToolStripMenuItem

    ''' <summary>
    ''' Copies the file at fullpath &amp; filename to newmediafile and registers the copy, which
    ''' gives it a new ID in nID. It then copies title, rating, description and keywords from record
    ''' ID to the new record, and for movies also the media art and thumbnail. fullpath is joined to
    ''' filename with no separator, so fullpath must already end in one.
    ''' </summary>
    Private Sub deepCopyMediaById(ID As Integer, fullpath As String, filename As String, newmediafile As String, _mediaType As mediaTypes)
        Dim newpath As String = Path.GetDirectoryName(newmediafile)
        Dim newfilename As String = Path.GetFileName(newmediafile)
        Dim nID As Integer = -1
        ' Table selector for getMediaDataByID: 0 for movies, 1 for any other media type.
        Dim ttable As Integer = If(_mediaType = mediaTypes.movie, 0, 1)
        processMediaFile(fullpath & filename, newmediafile, ezfpFileOperations.copy, "Copying: " & filename, False, False)
        If File.Exists(newmediafile) Then
            ' nID starts at -1, so metadata is copied only if this registration call puts a real
            ' ID into it.
            If getMediaContentByDirectory(newpath, _mediaType, True, newfilename, nID, False) Then
                If nID <> -1 Then
                    Try
                        Dim rating As String = getMediaDataByID(ID, "rating", ttable, "")
                        ' An empty rating becomes "0" so that CInt below does not fail. Any
                        ' failure in this block jumps to the outer Catch, which skips every later
                        ' step, saveDBConn included.
                        If rating = "" Then rating = "0"
                        Dim title As String = getMediaDataByID(ID, "title", ttable, "")
                        If title Is Nothing Then title = ""
                        ' A title longer than 255 characters is cut to its first 254; for example,
                        ' 300 characters become 254.
                        If title.Length > 255 Then
                            title = title.Substring(0, 254)
                        End If
                        ' The table name follows the media type: movies for movies, pictures for
                        ' everything else.
                        ExecSQL("UPDATE " & If(_mediaType = mediaTypes.movie, "movies", "pictures") & " SET title = {0}, rating = {1} WHERE ID = {2}", title, CInt(rating), nID)
                        setMediaDescription(getMediaDescription(_mediaType, fullpath & filename, ID, False), _mediaType, newmediafile, nID, False, False)
                        Dim _assignedKeywords As New Dictionary(Of String, String)
                        ' The keywords of the source record are read into a fresh dictionary,
                        ' which is then passed to addToAssignedKeywords for the new file. The
                        ' fourth argument there is True only when no keywords were found.
                        loadAssignedKeywords(fullpath & filename, _assignedKeywords, searchCrit, Nothing, _mediaType, False, True, ID, False)
                        addToAssignedKeywords(_assignedKeywords, newmediafile, _mediaType, IIf(_assignedKeywords.Count = 0, True, False), _assignedKeywords, Nothing, True, True, False, True, False, False, False, -1, -1, False)
                        If _mediaType = mediaTypes.movie Then
                            ' For movies only, media art and the video thumbnail are copied inside
                            ' their own Try, so a failure here still lets saveDBConn run.
                            Try
                                'set mediaart
                                duplicateMediaArtById(ID, nID, mediaTypes.movie)
                                Dim videoThumb As String = g_VideoThumbnailTools.getVideoThumbnail(fullpath & filename, ID, True, "")
                                ' The thumbnail is copied only when getVideoThumbnail returns a
                                ' non-blank path to a file that exists, and it keeps the source's
                                ' isCustom flag.
                                If videoThumb.Trim.Length > 0 AndAlso File.Exists(videoThumb) Then
                                    Dim myObj As myVideoThumbnailObject = g_VideoThumbnailTools.getMyThumbnailObject(fullpath & filename, ID)
                                    g_VideoThumbnailTools.addNewThumbnail(newmediafile, nID, videoThumb, myObj.isCustom, True)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                        ' Saves the database once, after every update for the new record has been
                        ' issued.
                        saveDBConn(True, False, False, False)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies every mediaart row of id1 whose flag is T or M to id2, leaving all other columns
    ''' unchanged. Each copy gets a new ID from getNextMediaArtId, handed out in ascending position
    ''' order. Errors are swallowed, so rows inserted before a failure stay in place.
    ''' </summary>
    Private Sub duplicateMediaArtById(id1 As Integer, id2 As Integer, mediatype As mediaTypes)
        Try
            Using cn As SqlCeConnection = New SqlCeConnection
                ' Opens its own SqlCeConnection with the store connection string taken from the
                ' entity connection in db.
                cn.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Dim sqlstring As String = "SELECT * FROM mediaart WHERE remoteid = @id AND mediatype = @mediatype AND (flag = 'T' OR flag = 'M') order by position asc"
                Using cm As SqlCeCommand = New SqlCeCommand(sqlstring, cn)
                    cm.Parameters.Add("@id", SqlDbType.Int, 4).Value = id1
                    ' The mediaTypes value is sent as a TinyInt.
                    cm.Parameters.Add("@mediatype", SqlDbType.TinyInt, 1).Value = mediatype
                    cn.Open()
                    Using rs = cm.ExecuteResultSet(ResultSetOptions.Scrollable)
                        While rs.Read
                            ' Rows are read through this reader while the inserts go through
                            ' ExecSQL, which is a separate path.
                            ExecSQL("INSERT INTO mediaart(ID, remoteID, mediatype, imagetype, position, description, category, tag, name1, name2, flag, img) values ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, {11})",
                                    getNextMediaArtId(False), id2, mediatype, rs("imagetype"), rs("position"), rs("description"), rs("category"), rs("tag"), rs("name1"), rs("name2"), rs("flag"), rs("img"))
                        End While
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Pasting a picture is handled by the picture context menu's DuplicatePic command.
    ''' </summary>
    Private Sub PastePictureFromClipboardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PastePictureFromClipboardToolStripMenuItem.Click
        handlePictureContextMenu(contextMenuMaxPicCommands.DuplicatePic)
    End Sub

    ''' <summary>
    ''' Shows progress on the taskbar and can temporarily replace the window title. It returns at
    ''' once when GetOSVersion() is greater than 2, and any exception is ignored.
    ''' </summary>
    Public Sub doUpdateMyTaskbarProgress(isOn As Boolean, perc As Integer, total As Integer, Optional title As String = "")
        Try
            If GetOSVersion() > 2 Then Exit Sub
            ' The Static variable keeps its value between calls. The first "on" call that has a
            ' title saves the original Me.Text, and later titled calls do not overwrite it. The
            ' "off" call restores that text once and then clears it.
            Static SavedText As String = ""
            If isOn Then
                If title.Length > 0 Then
                    If SavedText.Length = 0 Then SavedText = Me.Text
                    setApplicationTitle(title)
                End If
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal)
                ' perc is the current value out of total; for example, 30 and 120 show the bar a
                ' quarter full.
                TaskbarManager.Instance.SetProgressValue(perc, total)
            Else
                If SavedText.Length > 0 Then
                    setApplicationTitle(SavedText)
                    SavedText = ""
                End If
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' START OF QA CODE

    Private Sub QuickAccessToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles QuickAccessToolStripMenuItem.Click
        ' Hands the quick-access choice to the shared folder/category command dispatcher.
        doFolderCategoryMenuOption(contextMenuFolderCategoryCommands.FromQuickAccess)
    End Sub

    Private Sub FromFileToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FromFileToolStripMenuItem.Click
        ' The current folder name is stored in the file dialog's Tag before the custom-thumbnail
        ' command runs.
        OFDSelectMedia.Tag = currentFolderName
        doFolderCategoryMenuOption(contextMenuFolderCategoryCommands.SelectCustomThumbnail)
    End Sub

    Private Sub UrlToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UrlToolStripMenuItem.Click
        ' A blank or whitespace-only result cancels. Otherwise the URL is placed in gPicture
        ' before the command runs.
        Dim url As String = doGlobalDownloadURL("")
        If url.Trim.Length > 0 Then
            gPicture = url
            doFolderCategoryMenuOption(contextMenuFolderCategoryCommands.SetCustomThumbnailFromUrl)
        End If
    End Sub

    ''' <summary>
    ''' Keeps quick-access folders in line with a renamed path. An exact key match updates only that
    ''' one row. Otherwise every entry equal to oldpath, or located beneath it, has that prefix
    ''' replaced, ignoring case. Example: oldpath C:\Pics and newpath D:\Photos turn c:\pics\cats
    ''' into D:\Photos\cats. The trailing backslash added before StartsWith stops C:\Pics2 from
    ''' matching C:\Pics.
    ''' </summary>
    Public Sub doUpdateQAImageFolders(oldpath As String, newpath As String)
        If IsNothing(ezfpQuickAccessImageFolders) = False Then
            Dim wasUpdate As Boolean = False
            If ezfpQuickAccessImageFolders.ContainsKey(oldpath) Then
                ExecSQL("UPDATE qa_imagefolders SET path = {0} WHERE path = {1}", newpath, oldpath)
                wasUpdate = True
            Else
                'did path get renamed?
                For Each kvp As KeyValuePair(Of String, String) In ezfpQuickAccessImageFolders
                    Dim keyPath As String = kvp.Value
                    ' A matched entry begins with oldpath apart from letter case, so cutting
                    ' oldpath.Length characters removes exactly that prefix.
                    If LCase(keyPath) = LCase(oldpath) OrElse LCase(keyPath).StartsWith(LCase(oldpath).TrimEnd("\"c) & "\") Then
                        'update it
                        keyPath = newpath & keyPath.Substring(oldpath.Length)
                        ' The loop only sends SQL and never changes the dictionary it is walking
                        ' through; the dictionary is reloaded after the loop ends.
                        ExecSQL("UPDATE qa_imagefolders SET path = {0} WHERE path = {1}", keyPath, kvp.Value)
                        wasUpdate = True
                    End If
                Next
            End If
            ' The list and the menu are reloaded only when at least one row was changed.
            If wasUpdate Then getQAImageFolders()
        End If
    End Sub
    ''' <summary>
    ''' Empties the dictionary and refills it from the table sorted by path, using each path as both
    ''' key and value, and then rebuilds the menu. Callers depend on this to refresh the menu after
    ''' any change to the table.
    ''' </summary>
    Public Sub getQAImageFolders()
        ezfpQuickAccessImageFolders.Clear()
        Using cn As SqlCeConnection = New SqlCeConnection
            cn.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Dim sqlstring As String = "SELECT * FROM qa_imagefolders order by path"
            Using cm As SqlCeCommand = New SqlCeCommand(sqlstring, cn)
                cn.Open()
                Using rs = cm.ExecuteResultSet(ResultSetOptions.Scrollable)
                    While rs.Read
                        ' A duplicate path is skipped, as the dictionary's key comparer decides,
                        ' so Add never throws on duplicates.
                        If Not ezfpQuickAccessImageFolders.ContainsKey(rs("path")) Then
                            ezfpQuickAccessImageFolders.Add(rs("path"), rs("path"))
                        End If
                    End While
                End Using
            End Using
            cn.Close()
        End Using
        doBuildQAMenu()
    End Sub
    Public Sub doBuildQAMenu()
        ' Clearing first means that repeated rebuilds do not pile up copies of the items.
        QA_CustomizableContextMenuStrip.Items.Clear()
        QA_CustomizableContextMenuStrip.Appearance = AppearanceControl1
        If IsNothing(ezfpQuickAccessImageFolders) = False Then
            For Each kvp As KeyValuePair(Of String, String) In ezfpQuickAccessImageFolders
                Dim imgPath As String = kvp.Value
                ' imgPath is declared inside the loop, so each lambda captures its own path and
                ' each item opens the path it shows.
                With QA_CustomizableContextMenuStrip.Items.Add(imgPath, Nothing, Sub() doImageFolderMenuOption(3, imgPath))
                    .ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                    .BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
                End With
            Next
            ' The separator and the Settings item are added only when the folder dictionary
            ' exists.
            QA_CustomizableContextMenuStrip.Items.Add("-", Nothing, Nothing) 'separator
            'now add settings item
            'image folders at top
            With QA_CustomizableContextMenuStrip.Items.Add("Settings", Nothing, AddressOf SettingsToolStripMenuItem_Click)
                .ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
                .BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            End With
        End If
        QA_CustomizableContextMenuStrip.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)

        QA_CustomizableContextMenuStrip.ShowImageMargin = False
        QA_CustomizableContextMenuStrip.ShowCheckMargin = False

        'since all autoshow in the same class events have to group together
        Me.FromQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        ' Every item below gets the same strip instance as its dropdown, with a different cmd
        ' value identifying where it was opened from.
        Me.FromQuickAccessToolStripMenuItem.cmd = qaMenuCommands.FolderCategoryFromQuickAccess
        ' Removing the handler before adding it keeps exactly one handler attached, however many
        ' times this method runs.
        RemoveHandler Me.FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler Me.FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        Me.SendCopyToQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        Me.SendCopyToQuickAccessToolStripMenuItem.cmd = qaMenuCommands.SendCopyToQuickAccess
        RemoveHandler Me.SendCopyToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler Me.SendCopyToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        ' Using My.Forms here creates the default instance of each of those forms if it does not
        ' exist yet, so that its menu item can be wired to the shared strip.
        My.Forms.frmMaxPic.SendCopyToQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmMaxPic.SendCopyToQuickAccessToolStripMenuItem.cmd = qaMenuCommands.MaxPicSendCopyToQuickAccess
        RemoveHandler My.Forms.frmMaxPic.SendCopyToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmMaxPic.SendCopyToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        Me.FromQuickAccessToolStripMenuItem1.DropDown = QA_CustomizableContextMenuStrip
        Me.FromQuickAccessToolStripMenuItem1.cmd = qaMenuCommands.SlideshowFromQuickAccess
        RemoveHandler Me.FromQuickAccessToolStripMenuItem1.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler Me.FromQuickAccessToolStripMenuItem1.DropDownOpening, AddressOf QA_DropDownOpening

        My.Forms.frmEmbeddedWMP.SaveToQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmEmbeddedWMP.SaveToQuickAccessToolStripMenuItem.cmd = qaMenuCommands.WMPSaveToQuickAccess
        RemoveHandler My.Forms.frmEmbeddedWMP.SaveToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmEmbeddedWMP.SaveToQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        My.Forms.frmSettings.TagImage_FromQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmSettings.TagImage_FromQuickAccessToolStripMenuItem.cmd = qaMenuCommands.SettingsTagImageFromQuickAccess
        RemoveHandler My.Forms.frmSettings.TagImage_FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmSettings.TagImage_FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        Me.TagImageFromQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        Me.TagImageFromQuickAccessToolStripMenuItem.cmd = qaMenuCommands.TagImageFromQuickAccess
        RemoveHandler Me.TagImageFromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler Me.TagImageFromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        My.Forms.frmClipCreator.QuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmClipCreator.QuickAccessToolStripMenuItem.cmd = qaMenuCommands.ClipCreatorChangeThumbnailFromQuickAccess
        RemoveHandler My.Forms.frmClipCreator.QuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmClipCreator.QuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        My.Forms.frmEZFPMessageBox.MediaArtImage_FromQuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmEZFPMessageBox.MediaArtImage_FromQuickAccessToolStripMenuItem.cmd = qaMenuCommands.MessageBoxMediaArtImageFromQuickAccess
        RemoveHandler My.Forms.frmEZFPMessageBox.MediaArtImage_FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmEZFPMessageBox.MediaArtImage_FromQuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

        My.Forms.frmVideoTools.QuickAccessToolStripMenuItem.DropDown = QA_CustomizableContextMenuStrip
        My.Forms.frmVideoTools.QuickAccessToolStripMenuItem.cmd = qaMenuCommands.VideoToolsClipStartPointFromQuickAccess
        RemoveHandler My.Forms.frmVideoTools.QuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening
        AddHandler My.Forms.frmVideoTools.QuickAccessToolStripMenuItem.DropDownOpening, AddressOf QA_DropDownOpening

    End Sub

    ' END OF QA CODE

    Public Sub doSetupMenuItems()
        ' Hides the image and check margins on many dropdowns. The exceptions are that
        ' ThumbnailGenerator and frmMaxPic's PopupMenu1 keep their check margin, and
        ' SlideshowDropDownButton and PopupMenu2 only have the check margin set. DirectCast throws
        ' if a dropdown is not a ToolStripDropDownMenu.
        DirectCast(VideoThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(VideoThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        DirectCast(SelectConfigurationToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(SelectConfigurationToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        DirectCast(ThumbnailGeneratorToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(ThumbnailGeneratorToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = True

        DirectCast(SlideshowDropDownButton.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        DirectCast(FolderCategoryThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(FolderCategoryThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(SelectCustomThumbnailToolStripMenuItem1.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(SelectCustomThumbnailToolStripMenuItem1.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(SelectCustomThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(SelectCustomThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(ImageThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(ImageThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(My.Forms.frmMaxPic.MaxPicThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(My.Forms.frmMaxPic.MaxPicThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(TagThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        DirectCast(TagThumbnailToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False

        DirectCast(SaveVideoListAsToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(SaveVideoListAsToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        DirectCast(SaveImageListToToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(SaveImageListToToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        DirectCast(SavePlaylistTom3uToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        DirectCast(SavePlaylistTom3uToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        My.Forms.frmMaxPic.PopupMenu1.ShowImageMargin = False
        My.Forms.frmMaxPic.PopupMenu1.ShowCheckMargin = True
        My.Forms.frmMaxPic.PopupMenu2.ShowCheckMargin = False
    End Sub

End Class
