' Handles settings-form events for performance logging, NFO metadata import options, DPI scaling,
' folder sort resets and a bulk file-rename maintenance job. Most handlers copy a control's state
' into either My.Settings, saved at once, or the config store through setConfigValueByParam. They
' skip that write while bypassUpdateConfig is set or before bLoadInitComplete, so values pushed
' into controls during loading are not written back. Changes that need a restart show the restart
' message, set g_ApplicationExit to 2 and close the form. The maintenance job reads "old|new"
' lines from a text file, matches video or picture records by extension and folder, and renames
' each one through frmMain.
Imports System.Data.Entity
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Dialogs.Controls

Partial Public Class frmSettings
    Inherits EZFPManagedContainer
    ''' <summary>File written by doAddToPerformanceLog.</summary>
    Friend Shared ReadOnly Property PerformanceLogFile As String
        Get
            ' The log sits directly inside LocalAppDataFolder; the viewer button below opens this
            ' same path.
            Return LocalAppDataFolder & "\performancelog.txt"
        End Get
    End Property

    ''' <summary>
    ''' Shows instructions only; no setting is changed by this click.
    ''' </summary>
    Private Sub lblHideShowHotkey_Click(sender As Object, e As EventArgs) Handles lblHideShowHotkey.Click
        Dim sMsg As String = "To enable the Hide/Show hotkeys, EazyFlixPix must be run as administrator:"
        sMsg &= vbNewLine
        sMsg &= vbNewLine & "1) Create a shortcut to EazyFlixPix.exe"
        sMsg &= vbNewLine & "2) Right-click the shortcut and choose Properties"
        sMsg &= vbNewLine & "3) Click the Advanced button"
        sMsg &= vbNewLine & "4) Select the <b>'Run as administrator'</b> checkbox"
        frmEZFPMessageBox.showEZFPMsgBox(sMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix Hotkeys", "", False, False, Me, 0, "", True)
    End Sub
    ''' <summary>
    ''' Nothing is stored until form loading has finished, so setting the checkbox from saved
    ''' settings does not trigger a save or the restart prompt.
    ''' </summary>
    Private Sub chkEnablePerformanceLog_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePerformanceLog.CheckedChanged
        If bLoadInitComplete Then
            My.Settings.PerformanceLog = chkEnablePerformanceLog.Checked
            My.Settings.Save()
            ' Only switching logging on offers a restart; switching it off just stores the
            ' setting.
            If chkEnablePerformanceLog.Checked Then
                Dim response As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Restart now?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix")
                If response = MsgBoxResult.Yes Then
                    cleanupAndUnload("1")
                End If
            End If
        End If
    End Sub
    Private Sub cmboPerformanceLogTime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboPerformanceLogTime.SelectedIndexChanged
        If bLoadInitComplete Then
            Try
                ' CType parses with the current culture, so "0.5" gives 0.5, while text that
                ' cannot be parsed, such as "abc", throws and the value falls back to 1.
                My.Settings.PerformanceLogTime = CType(cmboPerformanceLogTime.Text, Double)
            Catch ex As Exception
                My.Settings.PerformanceLogTime = 1
            End Try
            My.Settings.Save()
        End If
    End Sub
    Private Sub chkNewPerformanceLog_CheckedChanged(sender As Object, e As EventArgs) Handles chkNewPerformanceLog.CheckedChanged
        If bLoadInitComplete Then
            My.Settings.PerformanceLogNew = chkNewPerformanceLog.Checked
            My.Settings.Save()
        End If
    End Sub
    Private Sub cbViewPerformanceLog_Click(sender As Object, e As EventArgs) Handles cbViewPerformanceLog.Click
        ' The log is opened in Notepad only when it exists; otherwise the user gets a message
        ' instead of an empty editor.
        If File.Exists(PerformanceLogFile) Then
            Process.Start("Notepad.exe", PerformanceLogFile)
        Else
            frmEZFPMessageBox.showEZFPMsgBox("No performance log found", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
        End If
    End Sub
    Private Sub txtImportNFOData_description_LostFocus(sender As Object, e As EventArgs) Handles txtImportNFOData_description.LostFocus
        doNFOConfig(txtImportNFOData_description, "importnfodata_description")
    End Sub
    Private Sub txtImportNFOData_tags_LostFocus(sender As Object, e As EventArgs) Handles txtImportNFOData_tags.LostFocus
        doNFOConfig(txtImportNFOData_tags, "importnfodata_tags")
    End Sub
    ''' <summary>
    ''' Normalises a list of NFO element names, rewrites the text box so the user sees the result,
    ''' and stores it. Trace: " genre, plot ," becomes " genre; plot ;", then "genre;plot;" with
    ''' every space removed, then "genre;plot". Only one semicolon is stripped at each end, so
    ''' ";;a;;" ends as ";a;". Spaces inside a name are removed too.
    ''' </summary>
    Private Sub doNFOConfig(ByRef txt As TextBox, param As String)
        txt.Text = txt.Text.Replace(",", ";").Replace(" ", "")
        If txt.Text.StartsWith(";") Then
            txt.Text = txt.Text.Substring(1)
        End If
        If txt.Text.EndsWith(";") Then
            txt.Text = txt.Text.Substring(0, txt.Text.Length - 1)
        End If
        setConfigValueByParam(param, txt.Text)
    End Sub
    ''' <summary>
    ''' Writes the config value on every change, with no bypassUpdateConfig check.
    ''' </summary>
    Private Sub chkImportNFOData_description_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_description.CheckedChanged
        setConfigValueByParam("chkimportnfo_description", chkImportNFOData_description.Checked)
    End Sub
    Private Sub chkImportNFOData_tags_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_tags.CheckedChanged
        ' While bypassUpdateConfig is True the change is not persisted; the handlers below follow
        ' the same pattern.
        If bypassUpdateConfig Then Return
        setConfigValueByParam("chkimportnfo_tags", chkImportNFOData_tags.Checked)
    End Sub
    Private Sub chkImportNFOData_title_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_title.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("chkimportnfo_title", chkImportNFOData_title.Checked)
    End Sub
    Private Sub chkImportNFOData_thumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_thumbnail.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("chkimportnfo_thumbnail", chkImportNFOData_thumbnail.Checked)
    End Sub
    Private Sub chkImportNFOData_fanart_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_fanart.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("chkimportnfo_fanart", chkImportNFOData_fanart.Checked)
    End Sub
    Private Sub chkImportNFOData_SearchSubFolders_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportNFOData_SearchSubFolders.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("chkimportnfo_searchsubfolders", chkImportNFOData_SearchSubFolders.Checked)
    End Sub
    Private Sub chkBypassUnionSQL_CheckedChanged(sender As Object, e As EventArgs) Handles chkBypassUnionSQL.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("bypassunionsql", chkBypassUnionSQL.Checked)
    End Sub
    ''' <summary>
    ''' Loads the DPI controls from settings. The checkbox Tag is set to 1 while the checkbox is
    ''' changed here, so its CheckedChanged handler does not save it straight back, and it is reset
    ''' to 0 afterwards. The percentage is relative to 96 DPI, for example 144 DPI gives CInt(144 /
    ''' 96 * 100) = 150%.
    ''' </summary>
    Private Sub setCurrentDPIScaling()
        chkCustomDPI.Tag = 1
        lblCurrentDPI.Text = "Current DPI: " & EZFP_DPI & " (" & CInt(EZFP_DPI / 96 * 100) & "%)"
        ' DPIScaling holds either "auto" or a number; any other value is loaded into the numeric
        ' control. Setting that control raises ValueChanged, which is guarded only by
        ' bLoadInitComplete, not by the Tag.
        Select Case My.Settings.DPIScaling
            Case "auto"
                chkCustomDPI.Checked = False
            Case Else
                chkCustomDPI.Checked = True
                nCustomDPIScaling.Value = My.Settings.DPIScaling
        End Select
        chkCustomDPI.Tag = 0
    End Sub
    ''' <summary>
    ''' Stores the numeric value when custom scaling is checked and "auto" otherwise; nothing is
    ''' applied until a restart.
    ''' </summary>
    Private Sub setCustomDPIScaling()
        If bLoadInitComplete Then
            My.Settings.DPIScaling = If(chkCustomDPI.Checked, nCustomDPIScaling.Value, "auto")
        End If
    End Sub
    Private Sub chkCustomDPI_CheckedChanged(sender As Object, e As EventArgs) Handles chkCustomDPI.CheckedChanged
        ' A Tag of 0 means the change came from the user rather than from setCurrentDPIScaling.
        If chkCustomDPI.Tag = 0 Then
            setCustomDPIScaling()
        End If
    End Sub
    ''' <summary>
    ''' The DPI value was already stored by the change handlers; this only triggers the restart
    ''' through g_ApplicationExit and Close.
    ''' </summary>
    Private Sub cbApplyCustomDPIScaling_Click(sender As Object, e As EventArgs) Handles cbApplyCustomDPIScaling.Click
        frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
        g_ApplicationExit = 2
        Close()
    End Sub
    Private Sub nCustomDPIScaling_ValueChanged(sender As Object, e As EventArgs) Handles nCustomDPIScaling.ValueChanged
        setCustomDPIScaling()
    End Sub
    Private Sub chkEnableTagImages_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableTagImages.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("enabletagimages", chkEnableTagImages.Checked)
        ' Besides saving, this updates the in-memory flag and sets bUpdateSearchCriteria so the
        ' search criteria are rebuilt with the new tag-image state.
        enableTagImages = chkEnableTagImages.Checked
        bUpdateSearchCriteria = True
    End Sub
    Private Sub cbVideoScreenshotSettings_Click(sender As Object, e As EventArgs) Handles cbVideoScreenshotSettings.Click
        frmEZFPMessageBox.showEZFPMsgBox(String.Empty, 5000, MsgBoxStyle.ApplicationModal, "Video Screenshot Settings", "", False, False, Me)
    End Sub
    Private Sub doRefreshWebPanels()
        frmMain.doGenerateVideoCategoryPage()
        frmMain.doGenerateImageCategoryPage()
    End Sub
    ''' <summary>
    ''' Deletes every foldersort row, then resets pictures to sort by id descending and videos to
    ''' addeddate DESC, updating both the globals and the config store so the two stay consistent.
    ''' </summary>
    Private Sub cbResetFolderSort_Click(sender As Object, e As EventArgs) Handles cbResetFolderSort.Click
        Dim response As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Reset custom folder sort to defaults?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix")
        If response = MsgBoxResult.Yes Then
            ExecSQL("DELETE foldersort")
            g_imagesort.key = "id"
            g_imagesort.asc = False
            ' The custom image sort is made to mirror the default sort.
            g_imagecustomsort.key = g_imagesort.key
            g_imagecustomsort.asc = g_imagesort.asc
            ' Stored as "key:asc", here "id:False".
            setConfigValueByParam("picturesort", g_imagesort.key & ":" & g_imagesort.asc)
            mSortKey = "addeddate"
            mSortDir = "DESC"
            videoFolderSortKey = mSortKey
            videoFolderSortDir = mSortDir
            setConfigValueByParam("sortdir", mSortDir)
            setConfigValueByParam("sortkey", mSortKey)
            ' The category pages are regenerated so the reset order is visible at once.
            doRefreshWebPanels()
            frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
        End If
    End Sub
    Private Sub chkEnablePremiumPlugins_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePremiumPlugins.CheckedChanged
    End Sub
    Private Sub cbDeleteImageArchive_Click(sender As Object, e As EventArgs) Handles cbDeleteImageArchive.Click
        g_ImageArchiveTools.doResetImageArchive()
    End Sub

    Private Sub cbNotificationTest_Click(sender As Object, e As EventArgs) Handles cbNotificationTest.Click
        frmNotification.ShowNotification("Test notification", "This is a just test notification...", True)
    End Sub
    Private Sub chkProperCaseFolderNames_CheckedChanged(sender As Object, e As EventArgs) Handles chkProperCaseFolderNames.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("useproperfoldernames", chkProperCaseFolderNames.Checked)
        ' Both pages are rebuilt so folder names are redisplayed with the new casing setting.
        rebuildVideoPage()
        rebuildPicturePage()
    End Sub
    ''' <summary>
    ''' Stored in My.Settings and takes effect only after a restart; the form closes straight after
    ''' the message, with no way to cancel.
    ''' </summary>
    Private Sub chkEnableMouseHoverFocus_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableMouseHoverFocus.CheckedChanged
        If bypassUpdateConfig Then Return
        My.Settings.EnableMouseHoverFocus = chkEnableMouseHoverFocus.Checked
        My.Settings.Save()
        frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
        g_ApplicationExit = 2
        Close()
    End Sub
    Private Sub chkUseOldFolderLogic_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldFolderLogic.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("useoldfolderlogic", chkUseOldFolderLogic.Checked)
        ' Paths are refreshed right away so the new folder logic applies without a restart.
        refreshPaths()
    End Sub
    Private Sub cbRunThumbnailFix_Click(sender As Object, e As EventArgs) Handles cbRunThumbnailFix.Click
        Dim response As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Run video thumbnail fix?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix")
        If response = MsgBoxResult.Yes Then
            ' Only the config entry is written here; after that the application restarts through
            ' g_ApplicationExit and Close.
            setConfigValueByParam("adminfixvideothumbnails2", "", Nothing, False, True)
            frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
            g_ApplicationExit = 2
            Close()
        End If
    End Sub
    Private Sub cbShowMiscSettings_Click(sender As Object, e As EventArgs) Handles cbShowMiscSettings.Click
        grpMiscSettings.Visible = Not grpMiscSettings.Visible
    End Sub
    Private Sub cbShowImportConfiguration_Click(sender As Object, e As EventArgs) Handles cbShowImportConfiguration.Click
        grpImportConfiguration.Visible = Not grpImportConfiguration.Visible
    End Sub

    Private Sub rbNFOFolderVideo_CheckedChanged(sender As Object, e As EventArgs) Handles rbNFOFolderVideo.CheckedChanged
        If bypassUpdateConfig Then Return
        processNFOFolderEvent()
    End Sub
    Private Sub rbNFOFolderCustom_CheckedChanged(sender As Object, e As EventArgs) Handles rbNFOFolderCustom.CheckedChanged
        If bypassUpdateConfig Then Return
        processNFOFolderEvent()
    End Sub
    Private Sub txtNFOCustomFolder_TextChanged(sender As Object, e As EventArgs) Handles txtNFOCustomFolder.TextChanged
        If bypassUpdateConfig Then Return
        processNFOFolderEvent()
    End Sub
    ''' <summary>
    ''' Selecting a folder also selects the custom option. Setting those two controls fires their
    ''' own handlers, so processNFOFolderEvent may run several times; it also runs when the dialog
    ''' is cancelled, rewriting the current state.
    ''' </summary>
    Private Sub cbSelectCustomNFOFolder_Click(sender As Object, e As EventArgs) Handles cbSelectCustomNFOFolder.Click
        If globalShowFolderBrowserDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            rbNFOFolderCustom.Checked = True
            txtNFOCustomFolder.Text = frmFolderBrowser.txtSelectedFolder.Text
        End If
        processNFOFolderEvent()
    End Sub
    ''' <summary>
    ''' Builds the stored value as a flag, UDELIM, and the folder text, e.g. "Y" &amp; UDELIM &amp;
    ''' "D:\nfo" when custom is checked. The folder text is kept even when the video-folder option
    ''' is selected. The NFO import parameters are then repopulated from the new value.
    ''' </summary>
    Private Sub processNFOFolderEvent()
        Dim sNew As String = "N"
        If rbNFOFolderCustom.Checked Then
            sNew = "Y"
        End If
        sNew &= UDELIM
        sNew &= txtNFOCustomFolder.Text
        setConfigValueByParam("nfofolder", sNew)
        doPopulateMetaDataNFOImportParams()
    End Sub
    ''' <summary>
    ''' Reverses processNFOFolderEvent. A value without UDELIM is ignored and the controls keep
    ''' their state; any flag other than "Y" selects the video-folder option; only the first field
    ''' after the flag is used as the folder.
    ''' </summary>
    Private Sub SetNFOFolderData(_value As String)
        If _value.Contains(UDELIM) Then
            Dim a() As String = Split(_value, UDELIM)
            Select Case (a(0))
                Case "Y"
                    rbNFOFolderCustom.Checked = True
                Case Else
                    rbNFOFolderVideo.Checked = True
            End Select
            If a.Length > 1 Then
                txtNFOCustomFolder.Text = a(1)
            End If
        End If
    End Sub
    Private Sub chkBypassPortraitVideoThumbnails_CheckedChanged(sender As Object, e As EventArgs) Handles chkBypassPortraitVideoThumbnails.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("bypassportraitvideothumbnails", chkBypassPortraitVideoThumbnails.Checked)
    End Sub
    Private Sub cbBackupDatabase2_Click(sender As Object, e As EventArgs) Handles cbBackupDatabase2.Click
        doBackupDatabase(ezfpDBName, True, Me)
    End Sub
    Private Sub fileMaintenanceRunUpdate_Click(sender As Object, e As EventArgs) Handles fileMaintenanceRunUpdate.Click
        ' Both conditions are evaluated because Or does not short-circuit; an empty path also
        ' fails File.Exists.
        If txtFileMaintenanceImportFile.Text.Trim.Length = 0 Or Not File.Exists(txtFileMaintenanceImportFile.Text) Then
            frmEZFPMessageBox.showEZFPMsgBox("Please specify a valid import file", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
            Return
        End If
        ' The whole file is read before the confirmation prompt.
        Dim sLines As String() = File.ReadAllLines(txtFileMaintenanceImportFile.Text)
        Dim response As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Run the file update process?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
        If response = MsgBoxResult.Yes Then
            Dim totalVideo = 0
            Dim totalImages = 0
            ' Shows the busy cursor, stops frmMain's timer and disables this form for the long
            ' loop; DoEvents lets the UI repaint first. All of these are restored after
            ' processing.
            showCursor()
            frmMain.Timer1.Enabled = False
            Me.Enabled = False
            DoEvents()
            Try
                ' Removing "*" and splitting on ";" turns a pattern list like "*.jpg;*.png" into
                ' ".jpg" and ".png", matching Path.GetExtension output.
                Dim imageTypes As String() = Split(EZFP_IMAGE_FILE_TYPES.Replace("*", "").ToLower(CultureInfo.InvariantCulture), ";")
                ' Dots and spaces are stripped, then one dot is put before each entry: "mp4; .mkv"
                ' becomes "mp4;mkv", then ".mp4;.mkv", then {".mp4", ".mkv"}.
                Dim videoTypes As String() = Split("." & txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower(CultureInfo.InvariantCulture), ";")
                For Each line As String In sLines
                    ' Lines without a "|" are skipped; only the first two fields are used.
                    If Not line.Contains("|") Then Continue For
                    Try
                        Dim oldString As String = Split(line, "|")(0).Trim
                        Dim newString As String = Split(line, "|")(1).Trim
                        Dim imageFolder As String = Path.GetDirectoryName(oldString)
                        Dim imageFolder2 As String = Path.GetDirectoryName(oldString)
                        ' The lower-cased extension decides the record type; video types are
                        ' tested first, so an extension in both lists is handled as video.
                        Dim imageExt As String = Path.GetExtension(oldString).ToLower(CultureInfo.InvariantCulture)
                        Dim imageExt2 As String = Path.GetExtension(newString)
                        ' Only the base name of the new entry is passed on, so any folder or
                        ' extension in it is dropped. Example: "C:\Media\a.mp4 | b.mkv" gives
                        ' folder "C:\Media", extension ".mp4", old "a.mp4" and new "b".
                        oldString = Path.GetFileName(oldString)
                        newString = Path.GetFileNameWithoutExtension(newString)
                        ' An old entry ending in a path separator has no file name and is skipped.
                        If oldString.Length > 0 Then
                            If videoTypes.Contains(imageExt) Then
                                Dim videos As List(Of movies)
                                ' With a folder, records must match both fullpath (with a trailing
                                ' slash from addSlash) and filename. A bare file name matches that
                                ' name in every folder, and each match is renamed.
                                If imageFolder.Length > 0 Then
                                    imageFolder = addSlash(imageFolder)
                                    videos = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} and filename = {1}", imageFolder, oldString)
                                Else
                                    videos = getVideosBySQLHelper("SELECT * FROM movies WHERE filename = {0}", oldString)
                                End If
                                ' Each renamed record is counted for the summary.
                                For Each video As movies In videos
                                    frmMain.doRenameVideo(video.fullpath, video.filename, 0, CStr(video.ID), newString, False, True)
                                    totalVideo += 1
                                Next
                            ElseIf imageTypes.Contains(imageExt) Then
                                Dim images As List(Of pictures)
                                If imageFolder.Length > 0 Then
                                    imageFolder = addSlash(imageFolder)
                                    images = getImagesBySQLHelper("SELECT * FROM pictures WHERE fullpath = {0} and filename = {1}", imageFolder, oldString)
                                Else
                                    images = getImagesBySQLHelper("SELECT * FROM pictures WHERE filename = {0}", oldString)
                                End If
                                ' Images are renamed by their full path, made from fullpath and
                                ' filename joined.
                                For Each image As pictures In images
                                    frmMain.doRenameImage(image.fullpath & image.filename, newString, False, True)
                                    totalImages += 1
                                Next
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
            ' Reached even if the loop fails, because errors on a line and in setup are both
            ' caught and ignored.
            showCursor(0)
            Me.Enabled = True
            doRefreshWebPanels()
            frmMain.displayStatus()
            frmEZFPMessageBox.showEZFPMsgBox("Processing complete" & vbNewLine & vbNewLine & "Total videos updated: " & totalVideo & vbNewLine & "Total images updated: " & totalImages,
                                                     MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle.ApplicationModal, "EazyFlixPix")
            ' The timer is restarted only after the summary message is dismissed.
            frmMain.Timer1.Enabled = True
        End If
    End Sub
    Private Sub fileMaintenanceSelectImportFile_Click(sender As Object, e As EventArgs) Handles fileMaintenanceSelectImportFile.Click
        ' The dialog Tag keeps the folder of the last chosen file, so later browses start there;
        ' the first one starts in the application folder.
        If Not IsNothing(OpenFileDialog2.Tag) Then
            OpenFileDialog2.InitialDirectory = OpenFileDialog2.Tag
        Else
            OpenFileDialog2.InitialDirectory = Application.StartupPath
        End If
        If OpenFileDialog2.ShowDialog() <> DialogResult.Cancel Then
            txtFileMaintenanceImportFile.Text = OpenFileDialog2.FileName
            OpenFileDialog2.Tag = Path.GetDirectoryName(OpenFileDialog2.FileName)
        End If
    End Sub
    Private Sub chkPromptToDownloadVideoInfo_CheckedChanged(sender As Object, e As EventArgs) Handles chkPromptToDownloadVideoInfo.CheckedChanged
        If bypassUpdateConfig Then Return
        setConfigValueByParam("prompttodownloadvideoinfo", chkPromptToDownloadVideoInfo.Checked)
    End Sub
End Class
