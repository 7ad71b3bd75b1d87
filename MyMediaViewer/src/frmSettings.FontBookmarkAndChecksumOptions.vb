' Handles settings-form events that write each changed option to configuration through
' setConfigValueByParam, update_MultilineText or validateCmboUpdateConfig, and then refresh the
' affected display, such as the picture page, the video page or the popup menus on frmMain and
' frmMaxPic. Three handlers check the shared bypassUpdateConfig flag first, so code that sets
' those controls can skip the write. The font pickers check the chosen font with getFontFile and
' save it as a colon-separated string. Slideshow renaming and clip deletion change database tables
' and files. Enabling the unique identifier asks for confirmation and then hands the work to
' bgwChecksum. Colour changes set colorsUpdated, which tmrUpdateColors clears again.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.Entity
Imports MyMediaViewer.module2
Imports System.Security.Permissions
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports MediaInfoDotNet.Models
Imports System.Reflection.Assembly
Imports System.ComponentModel
Imports System.ComponentModel.ByteConverter
Imports System.Windows.Forms.CheckedListBox
Imports System.Drawing.Bitmap
Imports WMPLib
Imports AxWMPLib
Imports Timer = System.Windows.Forms.Timer
Imports MadMilkman.Ini
Imports Newtonsoft.Json.Linq
Imports System.Reflection.MethodBase
Imports Config = System.Configuration
Imports System.Net.Mime.MediaTypeNames

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region "Update Config on Change"

    ''' <summary>
    ''' Polls until the colour update can be treated as finished, then clears the status text,
    ''' resets colorsUpdated (set by doColorizeMenuIcons) and stops itself, so the tick runs only
    ''' while the timer is enabled.
    ''' </summary>
    Private Sub tmrUpdateColors_Tick(sender As Object, e As EventArgs) Handles tmrUpdateColors.Tick
        ' Finishes in either of two cases: elapsedTime() has passed 5, or all four browsers (two
        ' on frmMain, one on frmMediaInfo, one on VideoSearch) report IsBusy False together. A
        ' single busy browser keeps the timer running until the time limit.
        If elapsedTime() > 5 Or (frmMain.WebBrowser1.IsBusy = False And frmMain.WebBrowser2.IsBusy = False And frmMediaInfo.wbMediaInfo.IsBusy = False And VideoSearch.wbMediaInfo.IsBusy = False) = True Then
            frmMain.displayStatus("", False, -1, False)
            colorsUpdated = False
            tmrUpdateColors.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Multiline text boxes save on LostFocus rather than TextChanged, so the whole edited text is
    ''' written once when the user leaves the box.
    ''' </summary>
    Private Sub txtTagExclusion_LostFocus(sender As Object, e As EventArgs) Handles txtTagExclusion.LostFocus
        update_MultilineText("tagexclusion", txtTagExclusion.Text)
    End Sub
    Private Sub lstMovieTagValues_DoubleClick(sender As Object, e As EventArgs) Handles lstMovieTagValues.DoubleClick
    End Sub

    Private Sub txtTagExclusionBypass_LostFocus(sender As Object, e As EventArgs) Handles txtTagExclusionBypass.LostFocus
        update_MultilineText("tagexclusionbypass", txtTagExclusionBypass.Text)
    End Sub
    Private Sub chkExcludeCapStart_CheckedChanged(sender As Object, e As EventArgs) Handles chkExcludeCapStart.CheckedChanged
        setConfigValueByParam("tagexcludecapstart", chkExcludeCapStart.Checked, Nothing, False, False)
    End Sub
    Private Sub chkExcludeCapAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkExcludeCapAll.CheckedChanged
        setConfigValueByParam("tagexcludecapall", chkExcludeCapAll.Checked, Nothing, False, False)
    End Sub
    Private Sub chkPictureFullPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkPictureFullPath.CheckedChanged
        ' When bypassUpdateConfig is True, the handler returns before it changes the other
        ' checkbox, writes config or rebuilds the page.
        If bypassUpdateConfig = True Then
            Exit Sub
        End If
        ' Full path and last-subfolder-only are kept mutually exclusive. Turning this box on
        ' clears the other, and that change raises the other box's CheckedChanged event before
        ' this setting is saved.
        If chkPictureFullPath.Checked = True AndAlso chkFolderOnlyLastSubfolder.Checked = True Then
            chkFolderOnlyLastSubfolder.Checked = False
        End If
        setConfigValueByParam("showfullfolderpath", chkPictureFullPath.Checked, Nothing, False, False)
        rebuildPicturePage(-1, True)
    End Sub
    Private Sub cmboDropShadow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboDropShadow.SelectedIndexChanged
        validateCmboUpdateConfig(cmboDropShadow, "dropshadowfolder")
    End Sub
    ''' <summary>
    ''' Applies the performance preset. The form is disabled while four checkboxes are switched off,
    ''' and each change raises its own CheckedChanged handler (for example, chkRetainDetailMaxPic
    ''' calls toggleMaxPicDetail). The page view is set to 1 and saved, and the picture page is
    ''' rebuilt only once at the end.
    ''' </summary>
    Private Sub cbOptimizePicPerformance_Click(sender As Object, e As EventArgs) Handles cbOptimizePicPerformance.Click
        Me.Enabled = False
        ' doingOptimize stays True for the whole run of preset checkbox changes and is reset just
        ' before the final rebuild.
        doingOptimize = True
        chkRetainDetailMaxPic.Checked = False
        chkAnimatedGif.Checked = False
        chkAnimatedGifResize.Checked = False
        chkHighQualityThumbs.Checked = False
        imagePageView = 1
        setConfigValueByParam("picturepageview", imagePageView, Nothing, False, False)
        doingOptimize = False
        rebuildPicturePage(-1, True)
        Me.Enabled = True

    End Sub
    ''' <summary>
    ''' Mirror of the performance preset: the same four checkboxes are switched on and the page view
    ''' is set to 2 before the single rebuild.
    ''' </summary>
    Private Sub cbOptimizePicGUI_Click(sender As Object, e As EventArgs) Handles cbOptimizePicGUI.Click
        Me.Enabled = False
        doingOptimize = True
        chkRetainDetailMaxPic.Checked = True
        chkAnimatedGif.Checked = True
        chkAnimatedGifResize.Checked = True
        chkHighQualityThumbs.Checked = True
        imagePageView = 2
        setConfigValueByParam("picturepageview", imagePageView, Nothing, False, False)
        doingOptimize = False
        rebuildPicturePage(-1, True)
        Me.Enabled = True

    End Sub
    Private Sub cmboVidScrollRefresh_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboVidScrollRefresh.SelectedIndexChanged
        validateCmboUpdateConfig(cmboVidScrollRefresh, "vscrollrefresh")
    End Sub
    Private Sub cbSelectThumbFont_Click(sender As Object, e As EventArgs) Handles cbSelectThumbFont.Click
        ' The shared FontDialog1 is seeded with the font currently stored in txtThumbFont1, so the
        ' dialog opens on the saved choice.
        With FontDialog1
            .Font = txtThumbFont1.Font

            ' Any exception raised while the dialog is shown or the font is mapped is reported to
            ' the user as an unsupported (non-TrueType) font, and nothing is saved.
            Try
                If .ShowDialog() = DialogResult.OK Then
                    ' getFontFile must map the font name to a file. An empty result is treated as
                    ' unmappable, so the controls and config are left unchanged.
                    Dim fontFileName As String = module2.getFontFile(.Font.Name)
                    If fontFileName <> "" Then

                        ' txtThumbFont1 keeps the exact chosen font for later dialog runs.
                        ' txtThumbFont shows a 9pt preview of it, with the real size given in its
                        ' text and tooltip.
                        txtThumbFont1.Font = .Font
                        txtThumbFont.Font = getThumbDisplayFont(.Font)
                        txtThumbFont.Text = .Font.Name + " " + CStr(.Font.Size) + "pt"
                        Me.ToolTip1.SetToolTip(txtThumbFont, "Header font (" & .Font.Name & " " & CStr(.Font.Size) & "pt)")

                        ' Stored as Name:Size:Bold:Italic:Underline. For example, Arial 12pt bold
                        ' gives "Arial:12:True:False:False".
                        setConfigValueByParam("thumbnailfont", (.Font.Name & ":" & CStr(.Font.Size) & ":" & CStr(.Font.Bold) & ":" & CStr(.Font.Italic) & ":" & CStr(.Font.Underline)), Nothing, False, False)

                    Else
                        frmEZFPMessageBox.showEZFPMsgBox("Unable to map font, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End If
                End If
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Only TrueType fonts are supported, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try

        End With
    End Sub
    ''' <summary>
    ''' Same flow as the header font picker, but it uses txtTimestampFont1 and txtTimestampFont and
    ''' saves under the timestampfont key.
    ''' </summary>
    Private Sub cbSelectTimestampFont_Click(sender As Object, e As EventArgs) Handles cbSelectTimestampFont.Click
        With FontDialog1
            .Font = txtTimestampFont1.Font
            Try
                If .ShowDialog() = DialogResult.OK Then
                    Dim fontFileName As String = module2.getFontFile(.Font.Name)
                    If fontFileName <> "" Then
                        txtTimestampFont1.Font = .Font

                        txtTimestampFont.Font = getThumbDisplayFont(.Font)
                        txtTimestampFont.Text = .Font.Name + " " + CStr(.Font.Size) + "pt"
                        Me.ToolTip1.SetToolTip(txtTimestampFont, "Timestamp font (" & .Font.Name & " " & CStr(.Font.Size) & "pt)")

                        ' Uses the same colon-separated format as thumbnailfont, so both settings
                        ' can be read back the same way.
                        setConfigValueByParam("timestampfont", (.Font.Name & ":" & CStr(.Font.Size) & ":" & CStr(.Font.Bold) & ":" & CStr(.Font.Italic) & ":" & CStr(.Font.Underline)), Nothing, False, False)

                    Else
                        frmEZFPMessageBox.showEZFPMsgBox("Unable to map font, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End If

                End If
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Only TrueType fonts are supported, please choose a different font.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Builds a preview font with the input's name and style flags but a fixed size of 9. For
    ''' example, a 14pt bold underlined font becomes 9pt with Bold Or Underline. The input font is
    ''' only read, never reassigned.
    ''' </summary>
    Private Function getThumbDisplayFont(ByRef inFont As Font) As Font
        Dim newFontStyle As FontStyle
        ' A new FontStyle starts as Regular, so the plain assignment for Bold below loses no
        ' earlier flag, and later flags are ORed on.
        newFontStyle = New System.Drawing.FontStyle
        If inFont.Bold = True Then
            newFontStyle = FontStyle.Bold
        End If
        If inFont.Italic = True Then
            newFontStyle = newFontStyle Or FontStyle.Italic
        End If
        If inFont.Underline = True Then
            newFontStyle = newFontStyle Or FontStyle.Underline
        End If
        Return New System.Drawing.Font(inFont.Name, 9, newFontStyle)

    End Function
    ''' <summary>
    ''' Saves the choice as a "True"/"False" string, updates the shared ColorizeMenuIcons flag,
    ''' marks colorsUpdated so tmrUpdateColors can later clear it, and then applies the colours at
    ''' once.
    ''' </summary>
    Public Sub doColorizeMenuIcons(ByVal _colorizemenuicons As Boolean)
        setConfigValueByParam("colorizemenuicons", CStr(_colorizemenuicons), Nothing, False, False)

        ColorizeMenuIcons = _colorizemenuicons
        colorsUpdated = True
        Me.doApplyColors()
    End Sub
    ''' <summary>
    ''' Public entry point so other forms can reapply colours. It always calls updateColors with
    ''' True.
    ''' </summary>
    Public Sub doApplyColors()
        Me.updateColors(True)
    End Sub
    Private Sub txtThumbFont_TextChanged(sender As Object, e As EventArgs) Handles txtThumbFont.TextChanged

    End Sub
    Private Sub txtTimestampFont_TextChanged(sender As Object, e As EventArgs) Handles txtTimestampFont.TextChanged

    End Sub
    Private Sub cbRenameSlideshow_Click(sender As Object, e As EventArgs) Handles cbRenameSlideshow.Click
        ' SelectedIndex is -1 when nothing is selected, so the rename prompt appears only for a
        ' chosen slideshow.
        If lstSavedSlideShows.SelectedIndex > -1 Then
            renameSlideshow(lstSavedSlideShows.Items(lstSavedSlideShows.SelectedIndex).ToString)
        End If
    End Sub

    ''' <summary>
    ''' Prompts for a new name with the current one pre-filled and removes invalid characters. If
    ''' the name is new, it renames the database rows, saves the connection and rebuilds the
    ''' slideshow menu. If the name matches another listed slideshow, the user is told it already
    ''' exists and nothing changes.
    ''' </summary>
    Public Sub renameSlideshow(ByVal _slideshow As String)
        Dim abs As String = _slideshow
        Dim newSlideName As String = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this slideshow:", "Rename slideshow", abs, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        newSlideName = stripInvalidChars(newSlideName, False)
        ' An empty name after stripping ends the rename with no message and no database access.
        If newSlideName = "" Then
            Exit Sub
        End If
        ' The empty case has already returned, so this test only skips a name that did not change,
        ' which avoids a needless database round trip.
        If newSlideName <> "" And newSlideName <> abs Then
            Dim _exists As Boolean = False
            ' Duplicates are found by comparing against the list box entries, not the database, so
            ' the check only covers slideshows currently shown in lstSavedSlideShows.
            For Each li In lstSavedSlideShows.Items
                If li.ToString = newSlideName Then
                    _exists = True
                    Exit For
                End If
            Next
            If _exists = False Then
                clearDBConn(False, False)
                ' Every Slideshow row whose name1 equals the old name is renamed, so a slideshow
                ' stored as several rows moves to the new name together. The query is deferred and
                ' runs again for the Count and for the loop.
                Dim recs = From recset In db.Slideshow
                           Select recset
                           Where recset.name1 = abs
                If recs.Count > 0 Then
                    For Each rec In recs
                        rec.name1 = newSlideName
                        ' Changes are saved after each row rather than once after the loop.
                        db.SaveChanges()
                    Next

                End If
                saveDBConn(True, False, False, False)
                ' The menu is rebuilt only after saveDBConn, so it is built after the renamed rows
                ' have been saved.
                buildSlideshowMenu(Nothing, False, 0, 0, True)
            Else
                frmEZFPMessageBox.showEZFPMsgBox("Slideshow <b>'" & newSlideName & "'</b> already exists!", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            End If

        End If
    End Sub
    Private Sub chkForcePicDimensions_CheckedChanged(sender As Object, e As EventArgs) Handles chkForcePicDimensions.CheckedChanged
        setConfigValueByParam("forcepicdimensions", chkForcePicDimensions.Checked, Nothing, False, False)
        rebuildPicturePage(-1, True)
    End Sub
    ''' <summary>
    ''' One setting drives the image margin of six popup menus on frmMain and the frmMaxPic menu, so
    ''' any new popup menu that should follow it must be added here.
    ''' </summary>
    Private Sub chkEnableMenuIcons_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableMenuIcons.CheckedChanged
        setConfigValueByParam("enablemenuicons", chkEnableMenuIcons.Checked, Nothing, False, False)
        With frmMain
            .PopupMenu1.ShowImageMargin = chkEnableMenuIcons.Checked
            .PopupMenuPictures.ShowImageMargin = chkEnableMenuIcons.Checked
            .PopupMenuBookmarks.ShowImageMargin = chkEnableMenuIcons.Checked
            .PopupMenuCategoriesFolders.ShowImageMargin = chkEnableMenuIcons.Checked
            .PopupMenuTags.ShowImageMargin = chkEnableMenuIcons.Checked
            .FolderPopUpMenu.ShowImageMargin = chkEnableMenuIcons.Checked
            frmMaxPic.PopupMenu2.ShowImageMargin = chkEnableMenuIcons.Checked
        End With
    End Sub
    Private Sub cmboImportPreset_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboImportPreset.SelectedIndexChanged
    End Sub
    Private Sub cbDeleteThumbs1_Click(sender As Object, e As EventArgs) Handles cbDeleteThumbs1.Click
        deleteThumbnailcache(1)
    End Sub
    Private Sub cbDeleteThumbs2_Click(sender As Object, e As EventArgs) Handles cbDeleteThumbs2.Click
        deleteThumbnailcache(2)
    End Sub
    Private Sub cbEnableEZFPTips_Click(sender As Object, e As EventArgs) Handles cbEnableEZFPTips.Click
        frmDidYouKnow.enableEZFPTips()
    End Sub
    Private Sub txtMetadata_LostFocus(sender As Object, e As EventArgs) Handles txtMetadata.LostFocus
        update_MultilineText("tagmetadata", txtMetadata.Text)

    End Sub
    Private Sub txtTagExclusion_TextChanged(sender As Object, e As EventArgs) Handles txtTagExclusion.TextChanged


    End Sub
    Private Sub chkExportBlankTags_CheckedChanged(sender As Object, e As EventArgs) Handles chkExportBlankTags.CheckedChanged
        setConfigValueByParam("exportblanktags", chkExportBlankTags.Checked, Nothing, False, False)
    End Sub
    Private Sub chkBorderRadius_CheckedChanged(sender As Object, e As EventArgs) Handles chkBorderRadius.CheckedChanged
        setConfigValueByParam("borderradius", chkBorderRadius.Checked, Nothing, False, False)
        rebuildPicturePage(-1, True)
    End Sub

    Private Sub chkImportMetadataForVideos_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportMetadataForVideos.CheckedChanged
        setConfigValueByParam("importmetadatavideos", chkImportMetadataForVideos.Checked, Nothing, False, False)
    End Sub
    Private Sub chkImportMetadataForImages_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportMetadataForImages.CheckedChanged
        setConfigValueByParam("importmetadataimages", chkImportMetadataForImages.Checked, Nothing, False, False)
    End Sub
    Private Sub btnClearImageCategoryFolderCountCache_Click(sender As Object, e As EventArgs) Handles btnClearImageCategoryFolderCountCache.Click
        deleteThumbnailcache(3)
    End Sub
    Private Sub chkRetainDetailMaxPic_CheckedChanged(sender As Object, e As EventArgs) Handles chkRetainDetailMaxPic.CheckedChanged
        toggleMaxPicDetail()
    End Sub
    ''' <summary>
    ''' Public so other code can sync this setting. It saves the checkbox state and mirrors it onto
    ''' the frmMaxPic menu item, so the two controls always show the same value.
    ''' </summary>
    Public Sub toggleMaxPicDetail()
        setConfigValueByParam("maxpicdetail", chkRetainDetailMaxPic.Checked, Nothing, False, False)
        With frmMaxPic
            .MaintainImageQualityToolStripMenuItem.Checked = chkRetainDetailMaxPic.Checked
        End With
    End Sub
    Private Sub chkShowChapters_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowChapters.CheckedChanged
        setConfigValueByParam("showchapters", chkShowChapters.Checked, Nothing, False, False)
    End Sub
    ''' <summary>
    ''' Saves on every keystroke through TextChanged, unlike the multiline boxes, which save on
    ''' LostFocus.
    ''' </summary>
    Private Sub txtVidChapterCommand_TextChanged(sender As Object, e As EventArgs) Handles txtVidChapterCommand.TextChanged
        setConfigValueByParam("vidchaptercommand", txtVidChapterCommand.Text, Nothing, False, False)
    End Sub
    Private Sub chkBookmarkDetail_CheckedChanged(sender As Object, e As EventArgs) Handles chkBookmarkDetail.CheckedChanged
        setConfigValueByParam("samebookmarkdetail", chkBookmarkDetail.Checked, Nothing, False, False)
    End Sub
    Private Sub chkBookmarkSeek_CheckedChanged(sender As Object, e As EventArgs) Handles chkBookmarkSeek.CheckedChanged
        setConfigValueByParam("bookmarkseek", chkBookmarkSeek.Checked, Nothing, False, False)
    End Sub
    Private Sub cbDeleteAllBookmarks_Click(sender As Object, e As EventArgs) Handles cbDeleteAllBookmarks.Click

        ' Nothing is deleted unless the user answers Yes to the confirmation.
        If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to delete all video clips?" & vbNewLine & vbNewLine & "NOTE: This will also delete all clip thumbnails.", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "Delete all bookmarks", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ' If WebBrowser3 is showing, WebBrowser1 is shown in its place before its data is
            ' removed.
            If frmMain.WebBrowser3.Visible Then
                frmMain.WebBrowser3.Visible = False
                frmMain.WebBrowser1.Visible = True
            End If
            ' Clip and playlist tables are recreated first, then the clip thumbnail JPEGs in
            ' ezfpVideoClipFolder are deleted, and last the next-id counters are reset with True.
            ' This order leaves tables, files and ids consistent before the success message
            ' appears.
            module2.createVideoClipTable(True, False)
            module2.createVideoPlaylistTable(True, False)
            KillFiles(module2.ezfpVideoClipFolder & "*.jpg", False)
            getNextVideoClipId(True)
            getNextPlaylistId(True)
            frmEZFPMessageBox.showEZFPMsgBox("All video clips have been deleted.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Public helper that saves chkAlwaysFullscreen's current state under the fullscreen key. It
    ''' has no other side effects.
    ''' </summary>
    Public Sub toggleEZFPFullScreen()
        setConfigValueByParam("fullscreen", chkAlwaysFullscreen.Checked, Nothing, False, False)
    End Sub
    Private Sub chkBookmarkNamePrompt_CheckedChanged(sender As Object, e As EventArgs) Handles chkBookmarkNamePrompt.CheckedChanged
        setConfigValueByParam("nobookmarknameprompt", chkBookmarkNamePrompt.Checked, Nothing, False, False)
    End Sub
    Private Sub chkSlideshowFade_CheckedChanged(sender As Object, e As EventArgs) Handles chkSlideshowFade.CheckedChanged
        setConfigValueByParam("slideshow_fade", chkSlideshowFade.Checked, Nothing, False, False)
        ' Keeps the frmMaxPic fade menu item in step with this checkbox.
        frmMaxPic.FadeTransitionToolStripMenuItem.Checked = chkSlideshowFade.Checked
    End Sub
    Private Sub chkAutoPlay_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoPlay.CheckedChanged
        setConfigValueByParam("autoplayvids", chkAutoPlay.Checked, Nothing, False, False)
    End Sub
    Private Sub chkVideoBorder_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoBorder.CheckedChanged
        ' When bypassUpdateConfig is True, the handler returns before any write or page rebuild.
        If bypassUpdateConfig = True Then
            Exit Sub
        End If
        setConfigValueByParam("videoborders", chkVideoBorder.Checked, Nothing, False, False)
        ' HighlightLastSelectedMovie is set before remakeVideoPage, so the rebuilt page can mark
        ' the last selected video. The bookmark and playlist display is refreshed after the page.
        HighlightLastSelectedMovie = True

        remakeVideoPage(False, False)
        frmMain.updateBookmarkPlaylistDisplay()

    End Sub
    Private Sub cbEnableEZFPChecksum_CheckedChanged(sender As Object, e As EventArgs) Handles cbEnableEZFPChecksum.CheckedChanged
        Dim _message As String

        ' The tooltip is updated before the bypass check, so it matches the box even when code
        ' sets Checked.
        Select Case cbEnableEZFPChecksum.Checked
            Case True
                Me.ToolTip1.SetToolTip(Me.cbEnableEZFPChecksum, "Disable unique identifier")
            Case Else
                Me.ToolTip1.SetToolTip(Me.cbEnableEZFPChecksum, "Click for a detailed description. This won't be enabled until you confirm.")
        End Select
        If bypassUpdateConfig = True Then
            Exit Sub
        End If
        If cbEnableEZFPChecksum.Checked = False Then
            ' Disabling takes effect only if the feature is currently on and the checkbox is
            ' visible. While the background run is going, the box is hidden, so unchecking it then
            ' does nothing here.
            If bEZFPChecksum = True And cbEnableEZFPChecksum.Visible = True Then
                setConfigValueByParam("ezfpchecksum", "False", Nothing, False, False)
                bEZFPChecksum = False
                frmEZFPMessageBox.showEZFPMsgBox("Storing content by unique identifier has been disabled.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            End If
        Else
            ' The confirmation reuses the explanation already shown in Label72 and adds a yes/no
            ' question.
            _message = Label72.Text
            _message &= vbNewLine & vbNewLine
            _message &= "Do you wish to continue?"

            If frmEZFPMessageBox.showEZFPMsgBox(_message, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                ' Unchecking here raises this handler again with Checked False. Because
                ' bEZFPChecksum is set False on the next line, the disable branch is not taken by
                ' that re-entry.
                cbEnableEZFPChecksum.Checked = False
                bEZFPChecksum = False
                Exit Sub
            End If
            ' Progress flags are reset and bEZFPChecksum is held False before the worker starts.
            ' The checkbox is hidden and the cancel button, spinner and status labels are shown in
            ' its place.
            processingcancel = False
            processingcomplete = False
            bEZFPChecksum = False

            cbEnableEZFPChecksum.Visible = False
            cbCancelCheckSum.Text = "Cancel"
            picProcessing.ImageLocation = LocalAppDataFolder & "\graphics\processing.gif"
            picProcessing.Visible = True


            cbCancelCheckSum.Enabled = True
            cbCancelCheckSum.Visible = True
            lblCheckSumStatus.Text = EZFP_PLEASE_WAIT
            lblCheckSumStatus.Visible = True
            lblCheckSumStatus2.Visible = True
            lblCheckSumStatus.Refresh()

            ' RunWorkerAsync throws if the worker is still busy, so this loop pumps events until
            ' any earlier run has finished, then starts the new one.
            Do While bgwChecksum.IsBusy = True
                DoEvents(False)
            Loop

            bgwChecksum.RunWorkerAsync()

        End If


    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired with AddHandler. It reads the dropped
    ''' FileDrop data as an array of paths and tests each one for being an existing directory.
    ''' </summary>
    Private Sub lstPicturePaths_DragDrop(sender As Object, e As DragEventArgs)
        Dim directories As String() = DirectCast(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())
        For i As Integer = 0 To directories.Length - 1
            If Directory.Exists(directories(i)) Then

            End If
        Next
    End Sub
#End Region

End Class
