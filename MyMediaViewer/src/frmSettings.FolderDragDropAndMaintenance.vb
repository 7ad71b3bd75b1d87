' Handles the folder parts of the settings form: it reads the node selected in the web-browser
' folder trees, accepts folders dropped onto overlay panels above those trees, and saves or
' applies a number of settings. getFolderNodeProperties fills the shared _EZFPFolderParams from
' script calls into the selected page, and the image drop and tree delete handlers read that
' structure straight after calling it. A drop runs in this order: doSetupDropTarget shows the
' panel, DragEnter shows the page overlay when a folder is present, and DragDrop or MouseUp hides
' the panel and the overlay again. Database work opens a SqlCe connection on the store behind the
' entity context's connection, so it reaches the same data file.
Imports System.Data.SqlServerCe
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Dialogs

Partial Public Class frmSettings
    Inherits MyMediaViewer.EZFPManagedContainer

#Region "browser"
    ' ReSharper disable once RedundantAssignment
    Private Sub getFolderNodeProperties(mtype As Integer)
        ' Any exception from the script calls is swallowed here, so the fields keep whatever
        ' values were set before the failure.
        Try

            ' An mtype of 100 selects the video tree; any other value falls through to the image
            ' tree and its root category name.
            Dim browser As WebBrowser = If(mtype = 100, wbSettingsFolderVids, wbSettingsFolderPics)

            Dim category As String = If(mtype = 100, EZFP_VIDEO_CATEGORIES, EZFP_IMAGE_CATEGORIES)

            ' Every field is reset first so that nothing from an earlier selection survives a
            ' partial read.
            With _EZFPFolderParams
                .activeNode = ""
                .categoryName = ""
                .nodeText = ""
                .hasChildren = False
                .isCategory = False
                .isTopLevel = False
                .isValidFolder = False
            End With

            ' Each script function returns a value that is compared with 1, so any other result,
            ' including Nothing, reads as False.
            _EZFPFolderParams.isCategory = CBool(browser.Document.InvokeScript("eval", New Object() {"isActiveNodeCategory();"}) = 1)
            ' Concatenating with "" turns a Nothing result into an empty string, so the Length
            ' checks below never see Nothing.
            _EZFPFolderParams.activeNode = "" & browser.Document.InvokeScript("eval", New Object() {"getActiveNodeText();"})
            _EZFPFolderParams.nodeText = _EZFPFolderParams.activeNode
            _EZFPFolderParams.hasChildren = CBool(browser.Document.InvokeScript("eval", New Object() {"doesActiveNodeHaveChildren();"}) = 1)
            _EZFPFolderParams.isTopLevel = CBool(browser.Document.InvokeScript("eval", New Object() {"isTopLevelNode();"}) = 1)
            ' The directory test runs on the raw node text before any slash is added to
            ' activeNode.
            _EZFPFolderParams.isValidFolder = isStringADirectory(_EZFPFolderParams.nodeText)


            If _EZFPFolderParams.isCategory Then
                _EZFPFolderParams.categoryName = _EZFPFolderParams.activeNode

                ' The root node carries the category-list name itself, so selecting it counts as
                ' no category. For example, if the node text equals EZFP_IMAGE_CATEGORIES,
                ' categoryName and activeNode both end up "" and isCategory ends up False.
                If _EZFPFolderParams.categoryName.Equals(category) Then
                    _EZFPFolderParams.categoryName = ""
                    _EZFPFolderParams.isCategory = False
                End If

                _EZFPFolderParams.activeNode = _EZFPFolderParams.categoryName
            Else

                ' A folder node has no category of its own, so the page reports the category it
                ' sits under.
                _EZFPFolderParams.categoryName = "" & browser.Document.InvokeScript("eval", New Object() {"getCategoryForSubFolder();"})

                If _EZFPFolderParams.activeNode.Length > 0 Then
                    ' Folder paths are normalised with addSlash, while category names are left as
                    ' they are.
                    _EZFPFolderParams.activeNode = addSlash(_EZFPFolderParams.activeNode)
                End If

            End If


        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "drag-drop to add folders"


#Region "video folder"

    ''' <summary>
    ''' Passes straight through to globalGetUniqueJSONurl with the same arguments.
    ''' </summary>
    Public Function getUniqueJSONurl(path As String, mtype As Integer) As String
        Return globalGetUniqueJSONurl(path, mtype)
    End Function

    ''' <summary>
    ''' Scans backwards and returns the index of the last entry that is an existing directory, or -1
    ''' for an empty array or one with no directories. For {dirA, file.txt, dirB} it returns 2.
    ''' </summary>
    Public Function getLastFolderIndex(files() As String) As Integer
        For i As Integer = files.Length - 1 To 0 Step -1
            If Directory.Exists(files(i)) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Sub pnlVideoFolderDragDropTarget_DragDrop(sender As Object, e As DragEventArgs) Handles pnlVideoFolderDragDropTarget.DragDrop

        ' The panel and overlay are hidden before the dropped data is read, so they go away even
        ' when no folder gets added.
        doEndDragDropProcess(2)

        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        For x As Integer = 0 To files.Length - 1
            If (File.GetAttributes(files(x)) And FileAttributes.Directory) = FileAttributes.Directory Then

                If Directory.Exists(files(x)) Then
                    ' The flag is False only for the last existing directory and True for every
                    ' earlier one. With {dirA, file.txt, dirB}, dirA gets True and dirB gets
                    ' False. getLastFolderIndex is evaluated again on each pass.
                    doAddMoviePath(files(x), "", CBool(IIf(x = getLastFolderIndex(files), False, True)), False, False)
                End If

            End If

        Next


    End Sub


    ''' <summary>
    ''' Codes 2 (video) and 3 (image) differ from the 100/101 codes that the other methods use; any
    ''' other value does nothing.
    ''' </summary>
    Private Sub doEndDragDropProcess(mtype As Integer)
        Select Case mtype
            Case 2
                toggleFolderDropTarget(pnlVideoFolderDragDropTarget, False)
                execJSScript(wbSettingsFolderVids, "$('div.ezfpdropoverlay').css('display','none'); ", False)
            Case 3
                toggleFolderDropTarget(pnlImageFolderDragDropTarget, False)
                execJSScript(wbSettingsFolderPics, "$('div.ezfpdropoverlay').css('display','none'); ", False)
        End Select
    End Sub


    Private Sub pnlVideoFolderDragDropTarget_DragEnter(sender As Object, e As DragEventArgs) Handles pnlVideoFolderDragDropTarget.DragEnter
        ' Only file-drop data is considered; text or other formats leave the effect unchanged.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            ' One existing directory among the dropped paths is enough to accept the drop. Plain
            ' files are skipped here and again in DragDrop.
            Dim directoryFound As Boolean = False
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For x As Integer = 0 To files.Length - 1
                If (File.GetAttributes(files(x)) And FileAttributes.Directory) = FileAttributes.Directory Then

                    If Directory.Exists(files(x)) Then
                        directoryFound = True
                        Exit For
                    End If
                End If
            Next
            If directoryFound Then
                execJSScript(wbSettingsFolderVids, "$('div.ezfpdropoverlay').css('display','inline'); ", False)
                ' Both the page overlay and the accepted effect depend on finding a directory.
                ' Without one the effect stays as it came in and no overlay appears.
                e.Effect = DragDropEffects.All
            End If
        End If
    End Sub

    ''' <summary>
    ''' Showing the panel docks it to fill its container and brings it to the front, so it covers
    ''' the browser and receives the drag events that the browser would otherwise get. Hiding it
    ''' also undocks it.
    ''' </summary>
    Private Sub toggleFolderDropTarget(ByRef _pnlFolderDragDropTarget As TransparentPanel, showtarget As Boolean)
        If showtarget Then
            _pnlFolderDragDropTarget.Visible = True
            _pnlFolderDragDropTarget.Dock = DockStyle.Fill
            _pnlFolderDragDropTarget.BringToFront()

        Else

            _pnlFolderDragDropTarget.Visible = False
            _pnlFolderDragDropTarget.Dock = DockStyle.None
        End If
    End Sub

    ''' <summary>
    ''' 100 shows the video panel and 101 the image panel, and other values do nothing. This only
    ''' shows a panel; doEndDragDropProcess is what hides it.
    ''' </summary>
    Public Sub doSetupDropTarget(mtype As Integer, allowDragDrop As Boolean)
        Select Case mtype
            Case 100
                toggleFolderDropTarget(pnlVideoFolderDragDropTarget, True)
            Case 101
                toggleFolderDropTarget(pnlImageFolderDragDropTarget, True)
        End Select
    End Sub
#End Region

#Region "image folder"
    Private Sub pnlImageFolderDragDropTarget_DragDrop(sender As Object, e As DragEventArgs) Handles pnlImageFolderDragDropTarget.DragDrop


        doEndDragDropProcess(3)
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim x As Integer
        Dim addPic = False

        ' The image tree's current selection decides where the dropped folders go, so the node
        ' properties are refreshed just before use.
        getFolderNodeProperties(101)

        ' An empty activeNode means nothing usable is selected, which includes the root category
        ' node. In that case the folders go straight to new categories without a prompt.
        If _EZFPFolderParams.activeNode.Length > 0 Then

            Dim actionMsg As String
            If files.Length = 1 Then
                actionMsg = "Add this folder to <b>" & _EZFPFolderParams.categoryName & "</b>?" & Environment.NewLine & Environment.NewLine & "Select <b>NO</b> to create a new category for this folder."
            Else
                ' For three folders dropped while the category Holidays is selected, the text
                ' reads "Add these 3 folders to <b>Holidays</b>?", using the markup that the
                ' message box renders.
                actionMsg = "Add these " & files.Length & " folders to <b>" & _EZFPFolderParams.categoryName & "</b>?" & Environment.NewLine & Environment.NewLine & "Select <b>NO</b> to create new categories for these folders."
            End If

            Select Case _
                frmEZFPMessageBox.showEZFPMsgBox(actionMsg, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "Add new image folders", "", False, False, Nothing, 0, "", _
                                                 True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                ' Yes adds the folders to the selected category, and No makes a new category for
                ' each folder.
                Case MsgBoxResult.Yes
                    addPic = False
                Case MsgBoxResult.No
                    addPic = True
                ' Any other result, such as closing the box, abandons the drop without adding
                ' anything.
                Case Else
                    Exit Sub
            End Select
        Else
            addPic = True
        End If


        ' addPic is True when each folder should become its own category.
        If addPic Then
            For x = 0 To files.Length - 1
                If (File.GetAttributes(files(x)) And FileAttributes.Directory) = FileAttributes.Directory Then

                    If Directory.Exists(files(x)) Then
                        ' As with videos, the flag is False only for the last existing directory
                        ' in the dropped list.
                        doCreateNewImageCategoryByFolder(files(x), CBool(IIf(x = getLastFolderIndex(files), False, True)), "", False)
                    End If

                End If

            Next
        Else
            For x = 0 To files.Length - 1
                If (File.GetAttributes(files(x)) And FileAttributes.Directory) = FileAttributes.Directory Then

                    If Directory.Exists(files(x)) Then
                        ' Each folder is added under the category read by getFolderNodeProperties.
                        ' When a subfolder node was selected, that is the category of its parent
                        ' node.
                        doAddPicturePath(files(x), _EZFPFolderParams.categoryName, CBool(IIf(x = getLastFolderIndex(files), False, True)), False)
                    End If

                End If

            Next
        End If


    End Sub

    Private Sub pnlImageFolderDragDropTarget_DragEnter(sender As Object, e As DragEventArgs) Handles pnlImageFolderDragDropTarget.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim directoryFound As Boolean = False
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            For x As Integer = 0 To files.Length - 1
                If (File.GetAttributes(files(x)) And FileAttributes.Directory) = FileAttributes.Directory Then

                    If Directory.Exists(files(x)) Then
                        directoryFound = True
                        Exit For
                    End If

                End If
            Next
            If directoryFound Then
                execJSScript(wbSettingsFolderPics, "$('div.ezfpdropoverlay').css('display','inline'); ", False)
                e.Effect = DragDropEffects.All
            End If

        End If
    End Sub
#End Region

    ''' <summary>
    ''' A click that ends on the panel without a drop still hides the panel and its overlay.
    ''' </summary>
    Private Sub pnlImageFolderDragDropTarget_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlImageFolderDragDropTarget.MouseUp
        doEndDragDropProcess(3)
    End Sub

    Private Sub pnlVideoFolderDragDropTarget_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlVideoFolderDragDropTarget.MouseUp
        doEndDragDropProcess(2)
    End Sub

#End Region

    Private Sub cbCheckAllVideoFolders_Click(sender As Object, e As EventArgs) Handles cbCheckAllVideoFolders.Click
        doCheckUncheckAllVideoFolders(True)
    End Sub

    Private Sub cbUncheckAllVideoFolders_Click(sender As Object, e As EventArgs) Handles cbUncheckAllVideoFolders.Click
        doCheckUncheckAllVideoFolders(False)
    End Sub

    ''' <summary>
    ''' Sets or clears the refresh column on every path row with mtype 0, after the user confirms. A
    ''' No answer changes nothing.
    ''' </summary>
    Private Sub doCheckUncheckAllVideoFolders(check As Boolean)
        If frmEZFPMessageBox.showEZFPMsgBox((If(check, "Check", "Uncheck") & " all video folders?"), MsgBoxStyle.Question, MsgBoxStyle.YesNo, _
                                             "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            Try
                Using conn = New SqlCeConnection()
                    ' The SqlCe connection reuses the store connection string of the entity
                    ' context, so it updates the same database that the rest of the form reads.
                    conn.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString
                    Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype", conn)
                        cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                        conn.Open()

                        ' An updatable, scrollable result set allows each row to be changed in
                        ' place and written back with Update. No separate UPDATE statement is
                        ' used.
                        Using dr = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                            If dr.HasRows Then
                                While dr.Read()
                                    ' The column is looked up by name on each row and set to 1 to
                                    ' check or 0 to uncheck.
                                    dr.SetValue(dr.GetOrdinal("refresh"), If(check, 1, 0))
                                    dr.Update()
                                End While
                            End If
                            dr.Close()
                        End Using
                    End Using

                    conn.Close()
                End Using

                ' The folder list is reloaded after the connection closes, so it shows the new
                ' checkbox states.
                refreshPaths(2, False)

            Catch ex As Exception
                ' Any failure in opening, reading or updating is reported with the exception
                ' message. Rows already updated before the failure stay changed.
                frmEZFPMessageBox.showEZFPMsgBox("Unable to update the video folders." & Environment.NewLine & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
                                                 "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Decides from the selected node whether a delete key press acts at all, and which tree action
    ''' runs.
    ''' </summary>
    Public Sub doTreeDeleteEvent(mtype As Integer)
        Select Case mtype
            Case 100
                getFolderNodeProperties(100)
                ' In the video tree, only a node that is neither top-level nor has children can be
                ' deleted.
                If Not (_EZFPFolderParams.isTopLevel OrElse _EZFPFolderParams.hasChildren) Then
                    doTreeActions(5)
                End If

            Case 101
                getFolderNodeProperties(101)
                If Not _EZFPFolderParams.isTopLevel Then
                    ' In the image tree, a category below the top level takes action 2. A
                    ' non-category node takes action 5 only when it has no children.
                    If _EZFPFolderParams.isCategory Then
                        doTreeActions(2)
                    ElseIf Not _EZFPFolderParams.hasChildren Then
                        doTreeActions(5)
                    End If
                End If

        End Select

    End Sub

    Private Sub ShowFolderInExplorerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowFolderInExplorerToolStripMenuItem.Click
        Try
            ' The Tag carries the folder path for the context menu, and Explorer opens only when
            ' that path is an existing directory. Failures to start the process are ignored.
            If Directory.Exists(CType(ShowFolderInExplorerToolStripMenuItem.Tag, String)) Then
                Process.Start("explorer.exe", CType(ShowFolderInExplorerToolStripMenuItem.Tag, String))
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbRefreshVideoFolders_Click(sender As Object, e As EventArgs) Handles cbRefreshVideoFolders.Click
        refreshPaths(2, False)

    End Sub

    Private Sub cbRefreshImageFolders_Click(sender As Object, e As EventArgs) Handles cbRefreshImageFolders.Click
        refreshPaths(3, False)
    End Sub

    ''' <summary>
    ''' Returns True only when the user confirmed and the associations were created. The wait status
    ''' is shown during the work and cleared afterwards.
    ''' </summary>
    Private Function doEZFPSetDefaultFileAssociations() As Boolean
        Dim rv As Boolean = False
        If frmEZFPMessageBox.showEZFPMsgBox("Make EazyFlixPix the default media application for all videos?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, _
                                            "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            doCreateEZFPFileAssociations(True)
            frmMain.displayStatus("", False, -1, False)
            rv = True
        Else
            rv = False
        End If
        Return rv
    End Function


    Private Sub cbEZFPSetDefaultFileAssociations_Click(sender As Object, e As EventArgs) Handles cbEZFPSetDefaultFileAssociations.Click
        doEZFPSetDefaultFileAssociations()
    End Sub

    Private Sub chkEZFPSetDefaultFileAssociations_CheckedChanged(sender As Object, e As EventArgs) Handles chkEZFPSetDefaultFileAssociations.CheckedChanged
        ' The Static flag persists across calls and guards against re-entry. Setting Checked
        ' inside this handler raises CheckedChanged again, and without the flag that could prompt
        ' a second time.
        Static _NowInChkEZFD As Boolean
        If Not bypassUpdateConfig Then

            If chkEZFPSetDefaultFileAssociations.Checked AndAlso Not _NowInChkEZFD Then
                _NowInChkEZFD = True
                ' If the user answers No, the box is set to False. The nested event then skips the
                ' prompt and saves False, and the outer call saves False again. If the user
                ' answers Yes, Checked is already True, so assigning True raises no new event.
                chkEZFPSetDefaultFileAssociations.Checked = doEZFPSetDefaultFileAssociations()
                _NowInChkEZFD = False
            End If
            ' Unchecking only saves False; no associations are removed here.
            setConfigValueByParam("ezfpdefaultfileassociations", CStr(chkEZFPSetDefaultFileAssociations.Checked), Nothing, False, False)
        End If

    End Sub

    Private Sub chkBackgroundRefreshCheck_CheckedChanged(sender As Object, e As EventArgs) Handles chkBackgroundRefreshCheck.CheckedChanged
        setConfigValueByParam("backgroundcheckrefreshcontent", CStr(chkBackgroundRefreshCheck.Checked), Nothing, False, False)
    End Sub

    Private Sub cbDeletePlugin_Click(sender As Object, e As EventArgs) Handles cbDeletePlugin.Click
    End Sub

    Private Sub cbInstallPlugin_Click(sender As Object, e As EventArgs) Handles cbInstallPlugin.Click
        If lstvPlugins.SelectedItems.Count > 0 Then
            ' Sub-item 1 holds the display name and sub-item 2 holds the numeric id that selects
            ' the install branch below.
            Dim pluginName As String = lstvPlugins.SelectedItems(0).SubItems(1).Text
            Dim IsPluginInstalled = False
            If frmEZFPMessageBox.showEZFPMsgBox("Install the <b>" & pluginName & "</b> plugin?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, _
                                                "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then

                frmMain.displayStatus("Installing the " & pluginName & " plugin...", False, -1, False)
                ' g_bypassStatusUpdate is set only while the plugin work runs and is cleared
                ' before the status line is reset.
                g_bypassStatusUpdate = True

                Select Case CInt(lstvPlugins.SelectedItems(0).SubItems(2).Text)
                    Case 1
                        doImportTagPreset("Adult", True, True, False, False, "", False)
                        IsPluginInstalled = True
                    Case 2
                        ' The second plugin counts as installed only if validation passes, and
                        ' only then are the two player radio buttons selected.
                        If doValidateKLitePlugin(True, False) Then
                            IsPluginInstalled = True

                            rbMoviePlayerWMP.Checked = True
                            rbEZFPMediaPlayer2.Checked = True
                        End If
                End Select


                g_bypassStatusUpdate = False
                frmMain.displayStatus("", False, -1, False)


                ' Ids other than 1 and 2 leave IsPluginInstalled False, so they end in the failure
                ' message.
                If IsPluginInstalled Then
                    frmEZFPMessageBox.showEZFPMsgBox("<b>" & pluginName & "</b> plugin has been installed", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, _
                                                     "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Unable to install <b>" & pluginName & "</b> plugin", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, _
                                                     "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If

            End If
        End If

    End Sub

    Private Sub linkPlugin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkPlugin.LinkClicked
        If linkPlugin.Text.Length > 0 Then
            doLaunchHyperlink(linkPlugin.Text)
        End If

    End Sub


    Private Sub cbToggleShowPassword_Click(sender As Object, e As EventArgs) Handles cbToggleShowPassword.Click
        ' The state is read from the old-password box alone. All three boxes are always switched
        ' together, so that one box stands for all of them.
        If CStr(txtOldPassword.PasswordChar) = "*" Then
            ' A PasswordChar of ChrW(0) turns masking off and shows the plain text.
            txtOldPassword.PasswordChar = ChrW(0)
            txtNewPassword.PasswordChar = ChrW(0)
            txtConfirmPassword.PasswordChar = ChrW(0)

            cbToggleShowPassword.Text = "Hide passwords"
        Else
            txtOldPassword.PasswordChar = "*"c
            txtNewPassword.PasswordChar = "*"c
            txtConfirmPassword.PasswordChar = "*"c
            cbToggleShowPassword.Text = "Show passwords"
        End If
    End Sub


    Private Sub chkPageSelectionControls_CheckedChanged(sender As Object, e As EventArgs) Handles chkPageSelectionControls.CheckedChanged
        ' While bypassUpdateConfig is set, changes to the box are neither saved nor applied.
        If Not bypassUpdateConfig Then
            setConfigValueByParam("pageselectioncontrols", CStr(chkPageSelectionControls.Checked), Nothing, False, False)
            ' Both the video and picture pages are rebuilt, because the page selection controls
            ' appear on each of them.
            remakeVideoPage(True, False)
            rebuildPicturePage(-1, True)
        End If

    End Sub

    Private Sub chkClipVideoCategoryThumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkClipVideoCategoryThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipvideocategorythumbnail", CStr(chkClipVideoCategoryThumbnail.Checked), Nothing, False, False)
            ' The page is rebuilt only when iVideoPage is 0. Otherwise the saved value is simply
            ' stored.
            If iVideoPage = 0 Then
                remakeVideoPage(True, False)
            End If

        End If
    End Sub

    Private Sub chkClipVideoFolderThumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkClipVideoFolderThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipvideofolderthumbnail", CStr(chkClipVideoFolderThumbnail.Checked), Nothing, False, False)
            ' This setting triggers a rebuild only when iVideoPage is 1, as does the full-path
            ' setting below.
            If iVideoPage = 1 Then
                remakeVideoPage(True, False)
            End If

        End If
    End Sub

    Private Sub chkVideoFullPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoFullPath.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showfullvideofolderpath", CStr(chkVideoFullPath.Checked), Nothing, False, False)
            If iVideoPage = 1 Then
                remakeVideoPage(True, False)
            End If

        End If
    End Sub


    Private Sub cbDeleteVideoCache4_Click(sender As Object, e As EventArgs) Handles cbDeleteVideoCache4.Click
        deleteThumbnailcache(1)
    End Sub

    Private Sub cbDeleteVideoCache5_Click(sender As Object, e As EventArgs) Handles cbDeleteVideoCache5.Click
        deleteThumbnailcache(8)
    End Sub

    Private Sub btnClearVideoCategoryFolderCountCache_Click(sender As Object, e As EventArgs) Handles btnClearVideoCategoryFolderCountCache.Click
        deleteThumbnailcache(9)
    End Sub

    Private Sub cbClearAllCache_Click(sender As Object, e As EventArgs) Handles cbClearAllCache.Click
        deleteThumbnailcache(100)
    End Sub

    Private Sub cbAddTagImage_Click(sender As Object, e As EventArgs) Handles cbAddTagImage.Click
        ' The popup opens at the cursor's screen position, next to the button that was clicked.
        popupTagImage.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub


    Private Sub TagImage_FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagImage_FileToolStripMenuItem.Click
        doSelectTagImage()
    End Sub


    ''' <summary>
    ''' Returns the chosen file path, or "" when the dialog is cancelled.
    ''' </summary>
    Public Function getSelectedTagImage() As String

        Dim rv As String = ""
        ' The dialog's Tag remembers the folder of the last chosen image. Before any image has
        ' been chosen it starts at C:\.
        If Not IsNothing(SelectTagImageDialog.Tag) Then

            SelectTagImageDialog.InitialDirectory = CType(SelectTagImageDialog.Tag, String)
        Else
            SelectTagImageDialog.InitialDirectory = "C:\"
        End If
        SelectTagImageDialog.Title = "Select tag image"
        If SelectTagImageDialog.ShowDialog() = DialogResult.OK Then
            rv = SelectTagImageDialog.FileName
            ' Only a non-blank choice updates the remembered folder.
            If rv.Trim.Length > 0 Then
                SelectTagImageDialog.Tag = Path.GetDirectoryName(rv)
            End If

        End If
        Return rv
    End Function


    Public Sub doSelectTagImage(Optional infile As String = "")
        ' A tag value must be selected, and the list must carry a Tag, or the call does nothing.
        If Not IsNothing(lstMovieTagValues.Tag) AndAlso lstMovieTagValues.SelectedIndex > -1 Then

            ' ReSharper disable once UnusedVariable
            Dim tagname As String = CType(lstMovieTagValues.Tag, String)

            Dim tagimage As String = ""
            ' A non-blank infile skips the file dialog completely.
            If infile.Trim.Length > 0 Then
                tagimage = infile
            Else
                tagimage = getSelectedTagImage()
            End If

            If tagimage.Trim.Length > 0 Then
                doShowTagImage(tagimage)
                ' The search criteria are flagged for update only after an image has actually been
                ' shown.
                bUpdateSearchCriteria = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Refills both maintenance combo boxes with every stored path, so the two lists always hold
    ''' the same entries.
    ''' </summary>
    Private Sub doRefreshFolderMaintenanceFolders()
        folderMaintenanceOldPath.Items.Clear()
        ' The placeholder text is visible while the query runs and is cleared once loading ends.
        folderMaintenanceOldPath.Text = "refreshing..."
        folderMaintenanceNewPath.Items.Clear()
        folderMaintenanceNewPath.Text = "refreshing..."

        Using conn = New SqlCeConnection()
            conn.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT distinct path FROM paths", conn)

                conn.Open()
                Using dr = cmd.ExecuteResultSet(ResultSetOptions.None)

                    While dr.Read()

                        ' Paths are deduplicated again here, ignoring case, so C:\Media and
                        ' c:\media give a single entry. Only the old-path list is checked, which
                        ' covers both lists because they are filled together.
                        If Not doesPathExistInFolderMaintenance(CStr(dr("path"))) Then
                            folderMaintenanceOldPath.Items.Add(dr("path"))
                            folderMaintenanceNewPath.Items.Add(dr("path"))
                        End If

                    End While
                    dr.Close()
                End Using
            End Using
            conn.Close()
        End Using
        folderMaintenanceOldPath.Text = ""
        folderMaintenanceNewPath.Text = ""

    End Sub

    ''' <summary>
    ''' A linear, case-insensitive scan using the invariant culture. It returns True on the first
    ''' match and False for an empty list.
    ''' </summary>
    Private Function doesPathExistInFolderMaintenance(path As String) As Boolean
        Dim rv = False
        For x As Integer = 0 To folderMaintenanceOldPath.Items.Count - 1
            If String.Compare(path, CStr(folderMaintenanceOldPath.Items(x)), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                rv = True
                Exit For
            End If
        Next
        Return rv
    End Function

    Private Sub folderMaintenanceSelectOldPath_Click(sender As Object, e As EventArgs) Handles folderMaintenanceSelectOldPath.Click
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            ' The chosen folder is read from the text box of the shared frmFolderBrowser instance
            ' after the dialog returns OK.
            folderMaintenanceOldPath.Text = frmFolderBrowser.txtSelectedFolder.Text
        End If

    End Sub

    Private Sub folderMaintenanceSelectNewPath_Click(sender As Object, e As EventArgs) Handles folderMaintenanceSelectNewPath.Click
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            folderMaintenanceNewPath.Text = frmFolderBrowser.txtSelectedFolder.Text
        End If

    End Sub

End Class
