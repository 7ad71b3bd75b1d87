' Settings-form logic for tag images, custom media players, fonts, system stats and several
' display options. Tag images are files named after the tag value, kept in one folder per category
' under LocalAppTagImageFolder. doShowTagImage looks them up or adds them through
' doAddNewTagImage, and doMoveTagImage carries an image over to a renamed or moved tag.
' doLoadFonts fills ezfpFontsCollection keyed by CSS selector, and doGetFontCSS builds rules from
' that collection, so fonts must be loaded before the CSS is built. Most option handlers write
' their config value only while bypassUpdateConfig is not set.
Imports System.IO
Imports System.Text

Partial Public Class frmSettings
    Inherits EZFPManagedContainer
    ''' <summary>
    ''' Checks whether the current Windows identity is in the built-in Administrators role; any
    ''' exception from the check is reported as not elevated.
    ''' </summary>
    Private ReadOnly Property g_AppIsElevated As Boolean
        Get
            Try
                Return New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property


    ''' <summary>
    ''' copy/move/rename tag image
    ''' </summary>
    Public Sub doMoveTagImage(ByVal oldcategory As String, ByVal oldvalue As String, ByVal newcategory As String, ByVal newvalue As String)
        ' Does nothing unless the old category folder exists and the old tag already has an image.
        ' If the new tag already has an image, that image is never overwritten.
        Try
            ' A failed move or copy leaves the tag without a new image and is reported to the
            ' user.
            If System.IO.Directory.Exists(LocalAppTagImageFolder & "\" & oldcategory) Then
                Dim imgfname As String = getTagImageFilename(oldcategory, oldvalue)
                If imgfname.Trim.Length > 0 Then
                    ' The destination category folder must exist before File.Move or File.Copy can
                    ' write into it.
                    If Not System.IO.Directory.Exists(LocalAppTagImageFolder & "\" & newcategory) Then System.IO.Directory.CreateDirectory(LocalAppTagImageFolder & "\" & newcategory)

                    Dim checknewimg As String = getTagImageFilename(newcategory, newvalue)
                    If checknewimg.Trim.Length = 0 Then
                        ' The old file's extension is kept, so renaming tag "Rock" with image
                        ' "Rock.png" to "Jazz" in the same category gives "Jazz.png".
                        Dim fext As String = System.IO.Path.GetExtension(LocalAppTagImageFolder & "\" & oldcategory & "\" & imgfname)
                        ' Within one category this is a rename, and the old file goes away. Across
                        ' categories the file is copied, so the old tag keeps its image.
                        If oldcategory.Equals(newcategory) Then
                            System.IO.File.Move(LocalAppTagImageFolder & "\" & oldcategory & "\" & imgfname, LocalAppTagImageFolder & "\" & newcategory & "\" & newvalue & fext)
                        Else
                            System.IO.File.Copy(LocalAppTagImageFolder & "\" & oldcategory & "\" & imgfname, LocalAppTagImageFolder & "\" & newcategory & "\" & newvalue & fext)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.Message)
        End Try
    End Sub
#Region "Tag Tab"


    Private Sub lstMovieTagValues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMovieTagValues.SelectedIndexChanged
        ' The list's Tag holds the current category name. doShowTagImage uses the same value as
        ' the image folder name.
        Dim sel As String = lstMovieTagValues.Tag
        ' The recent-tags and saved-tags pseudo categories are compared without angle brackets.
        ' They never allow renaming and never show a tag image.
        If sel.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Or sel.Equals(EZFP_SAVED_TAGS) Then
            cbRenameMovieTagValue.Enabled = False
        Else
            Dim items As Integer = lstMovieTagValues.SelectedItems.Count
            ' Only a single selection enables renaming and displays that value's image.
            If items = 1 Then
                cbRenameMovieTagValue.Enabled = True
                doShowTagImage()
            Else
                cbRenameMovieTagValue.Enabled = False
            End If
        End If

    End Sub
#End Region

#Region "Custom Media Players Tab"

    Private Sub cbEditCustomPlayer_Click(sender As Object, e As EventArgs) Handles cbEditCustomPlayer.Click
        doEditCustomMediaPlayerSettings()
    End Sub
    ''' <summary>
    ''' Fills the edit form from the selected row's columns: name, exe path, command line, clip
    ''' command line, instance type and hotkey. The path is also copied into txtOrigPath so the
    ''' UPDATE can still find the row after the path is edited. Nothing happens unless exactly one
    ''' row is selected.
    ''' </summary>
    Private Sub doEditCustomMediaPlayerSettings()
        Dim itm As ListViewItem
        If lstvCustomMediaPlayer.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        itm = lstvCustomMediaPlayer.SelectedItems(0)
        frmEZFPEditSettings.txtMediaPlayerName.Text = itm.Text
        frmEZFPEditSettings.txtPath.Text = itm.SubItems(1).Text
        frmEZFPEditSettings.txtOrigPath.Text = itm.SubItems(1).Text
        frmEZFPEditSettings.txtCommandLine.Text = itm.SubItems(2).Text
        frmEZFPEditSettings.txtVideoClips.Text = itm.SubItems(3).Text
        frmEZFPEditSettings.cmboNewInstance.Text = itm.SubItems(4).Text
        frmEZFPEditSettings.txtHotkey.Text = itm.SubItems(5).Text

        frmEZFPEditSettings.initMe(8)
        ' The update reads the edit form's fields as they stand once initMe returns. The list is
        ' then reloaded using the path from the form.
        doUpdateCustomMediaPlayerSettings()
        doLoadCustomMediaPlayerSettings(frmEZFPEditSettings.txtPath.Text)
    End Sub
    ''' <summary>
    ''' Writes the edit form's values back to the row whose exename equals the original path.
    ''' </summary>
    Private Sub doUpdateCustomMediaPlayerSettings()
        Dim origpath As String = frmEZFPEditSettings.txtOrigPath.Text.Trim
        Dim named As String = frmEZFPEditSettings.txtMediaPlayerName.Text.Trim
        Dim exe As String = frmEZFPEditSettings.txtPath.Text.Trim
        Dim cmd As String = frmEZFPEditSettings.txtCommandLine.Text.Trim
        Dim cmdclip As String = frmEZFPEditSettings.txtVideoClips.Text.Trim
        Dim inst As String = frmEZFPEditSettings.cmboNewInstance.Text.Trim
        Dim hotkey As String = frmEZFPEditSettings.txtHotkey.Text.Trim

        If named Is Nothing Then named = ""
        If exe Is Nothing Then exe = ""
        If cmd Is Nothing Then cmd = ""
        If cmdclip Is Nothing Then cmdclip = ""
        If inst Is Nothing Then inst = ""
        If hotkey Is Nothing Then hotkey = ""

        If named.Length = 0 Then
            ' A blank player name is replaced by the description that getExeFileInfo reports for
            ' the executable.
            named = getExeFileInfo(exe).ldescription
        End If
        ' The "set hotkey" placeholder text is stored as an empty hotkey.
        If hotkey.Length > 0 AndAlso hotkey.Equals("set hotkey") Then hotkey = ""

        ' Values are supplied as an array matched to placeholders {0} to {6}; origpath fills {6},
        ' the WHERE key.
        ExecSQL("UPDATE customplayersettings set mediaplayername = {0}, exename = {1}, commandline = {2}, clipcommandline = {3}, instancetype = {4}, hotkey = {5} WHERE exename = {6}", {named, exe, cmd, cmdclip, inst, hotkey, origpath})
    End Sub
#End Region

#Region "Fonts Tab"
    Private Sub cbFontHelp_Click(sender As Object, e As EventArgs) Handles cbFontHelp.Click
    End Sub
#End Region

    Private Sub doGetSystemStats()
        Dim strX As String = ""
        Dim bAeroEnabled As Boolean = False
        ' Composition is queried only when GetOSVersion() returns 3 or less. Any other result, or
        ' a failing DWM call, leaves bAeroEnabled False, so Aero reads "Disabled".
        If GetOSVersion() <= 3 Then
            Try
                DwmIsCompositionEnabled(bAeroEnabled)
            Catch ex As Exception

            End Try

        End If

        strX = strX & "Version:      " & vbTab & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision & vbCrLf
        strX = strX & "OS:      " & vbTab & GetOSVersionName() & vbCrLf
        strX = strX & "Screens: " & vbTab & Screen.AllScreens.Count & vbCrLf
        strX = strX & "Primary: " & vbTab & Screen.PrimaryScreen.Bounds.Width & " x " & Screen.PrimaryScreen.Bounds.Height & vbCrLf
        Dim strElevated As String = "No"
        If g_AppIsElevated Then strElevated = "Yes"
        strX = strX & "Elevated: " & vbTab & strElevated & vbCrLf
        strX = strX & "Browser:      " & vbTab & IEVersion & vbCrLf
        strX = strX & "WMP:     " & vbTab & getWMPVersion() & vbCrLf
        Dim strAero As String = "Disabled"
        If bAeroEnabled Then strAero = "Enabled"
        strX = strX & "Aero:     " & vbTab & strAero & vbCrLf
        strX = strX & "DPI:     " & vbTab & EZFP_DPI & vbCrLf
        txtUserStats.Text = strX
        txtUserStats.Visible = True
    End Sub
    Private Sub cbShowUserStats_Click(sender As Object, e As EventArgs) Handles cbShowUserStats.Click
        doGetSystemStats()
    End Sub

    Public Sub doLoadFonts()
        Try
            ' Display names and CSS selectors are two colon-separated lists paired by position.
            ' Adding a font means adding an entry at the same index in both lists.
            Dim flist() As String = Split("Library/Tag tree:Lightbox header large:Lightbox header small:Lightbox detail:Video clip description:Grid row:Grid column header:Quick search list:Quick search:Media details:Media details label:Media count:Folder name:Category name:Image name:Video name:Menu bar selected:Menu bar:Header title", ":")
            Dim fcss() As String = Split(".folder-tag-tree-font:.lightbox-header-large:.lightbox-header-small:.lightbox-detail:.ezfp-videoclip-desc:.slick-row:.slick-header-column:.ezfpquicksearchlist:.ezfpquicksearch:.ezfp-md:.ezfp-mdl:.ezfpmediacount:.ezfpfoldername:.ezfpcategoryname:.ezfpimagename:.ezfpvideoname:.ezfpmenubar-selected:.ezfpmenubar:.ezfpheadertitle", ":")
            Dim fdesc As New Dictionary(Of String, String)

            Dim coll As List(Of String)
            ' Clearing first lets a reload replace every entry instead of keeping earlier ones.
            ezfpFontsCollection.Clear()
            For i As Integer = 0 To fcss.Count - 1
                fdesc.Add(flist(i), fcss(i))
            Next
            coll = fdesc.Keys.ToList
            coll.Sort()
            ' Entries are visited in alphabetical order of display name. The selector check skips
            ' any selector that is already present.
            For Each itm In coll
                Dim cssDesc = fdesc(itm)
                If Not ezfpFontsCollection.ContainsKey(cssDesc) Then
                    Dim efont As New ezfpFonts
                    ' Stored values use the form "font;size;weight", for example
                    ' "Tahoma;14;normal".
                    Dim val As String = getConfigValueByParam(cssDesc)
                    ' With no stored value, the listed selectors get their own defaults and all
                    ' others get "Arial;14;normal".
                    If val.Trim.Length = 0 Then
                        Select Case cssDesc
                            Case ".folder-tag-tree-font"
                                val = "Tahoma;14;normal"
                            Case ".lightbox-header-large"
                                val = "Roboto Condensed;26;bold"
                            Case ".lightbox-header-small"
                                val = "Roboto Condensed;18;normal"
                            Case ".lightbox-detail"
                                val = "Arial;14;normal"
                            Case Else
                                val = "Arial;14;normal"
                        End Select
                    End If
                    ' A stored value with fewer than three parts or a non-numeric size throws
                    ' here, and only that font is skipped with no message.
                    Try
                        Dim arval() As String = Split(val, ";")
                        ' The integer size comes from the second part, so "Roboto
                        ' Condensed;18;normal" gives size 18 with weight "normal".
                        efont.init(itm.ToString, arval(0), CInt(arval(1)), arval(2), cssDesc)
                        ezfpFontsCollection.Add(cssDesc, efont)
                    Catch ex As Exception
                    End Try
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    Public Sub doSaveFonts()
    End Sub
    ''' <summary>
    ''' Emits one rule per loaded font. For example, the large lightbox header with defaults becomes
    ''' ".lightbox-header-large{  font-family: 'Roboto Condensed', Arial, sans-serif !important;
    ''' font-size: 26px !important;  font-weight: bold !important; } ".
    ''' </summary>
    Public Function doGetFontCSS() As String
        Dim ret As New StringBuilder
        For Each fi In ezfpFontsCollection
            'convert to css
            ret.Append(fi.Key)
            ret.Append("{ ")
            Select Case fi.Value.fontName 'special cases
                ' These two families are wrapped in single quotes; any other font name is emitted
                ' unquoted. Every rule falls back to Arial and then sans-serif.
                Case "Oswald", "Roboto Condensed"
                    ret.Append(" font-family: ").Append("'").Append(fi.Value.fontName).Append("'").Append(", Arial, sans-serif !important; ")
                Case Else
                    ret.Append(" font-family: ").Append(fi.Value.fontName).Append(", Arial, sans-serif !important; ")
            End Select

            ret.Append(" font-size: ").Append(fi.Value.fontSize).Append("px !important; ")
            ret.Append(" font-weight: ").Append(fi.Value.fontWeight).Append(" !important; ")
            ret.Append("} ")
        Next
        Return ret.ToString()
    End Function


    Private Sub chkLoadLastVideoView_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoadLastVideoView.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("loadlastvideoview", chkLoadLastVideoView.Checked)
        End If
    End Sub

    Private Sub chkDontMakeThumbnailsForCustom_CheckedChanged(sender As Object, e As EventArgs) Handles chkDontMakeThumbnailsForCustom.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("bypassvideoswithcustomthumbnail", chkDontMakeThumbnailsForCustom.Checked)
            g_videoDisplayObject.bDontRemakeCustomThumbs = chkDontMakeThumbnailsForCustom.Checked
        End If
    End Sub

    Private Sub chkGenerateThumbnailInVideoFolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkGenerateThumbnailInVideoFolder.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("generatethumbnailinvideofolder", chkGenerateThumbnailInVideoFolder.Checked)
            g_videoDisplayObject.chkGenerateThumbnailInVideoFolder = chkGenerateThumbnailInVideoFolder.Checked
        End If
    End Sub

    ''' <summary>
    ''' Exports the entries currently shown in lstMovieTagValues. The first line is "Category="
    ''' followed by the selected category, then one value per line.
    ''' </summary>
    Private Sub cbExportTagCategory_Click(sender As Object, e As EventArgs) Handles cbExportTagCategory.Click
        If lstvTagCategories.SelectedItems.Count > 0 Then
            Dim tagcategory As String = lstvTagCategories.SelectedItems(0).Text
            SaveFileDialog1.InitialDirectory = Application.StartupPath()
            SaveFileDialog1.FileName = tagcategory & ".txt"
            If SaveFileDialog1.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
            Dim filename As String = SaveFileDialog1.FileName
            showCursor(1)
            Enabled = False
            Try
                ' Any existing file is deleted first. The header is then written, and each value
                ' is written with the True flag.
                KillFiles(filename)
                QuickWriteFile(filename, "Category=" & tagcategory)
                For Each t In lstMovieTagValues.Items
                    QuickWriteFile(filename, t.ToString, True)
                Next
            Catch ex As Exception
                ' On failure the cursor and form are restored before the message, and the early
                ' exit prevents "Done" from also appearing.
                showCursor(0)
                Enabled = True
                frmEZFPMessageBox.showEZFPMsgBox(ex.Message)
                Exit Sub
            End Try
            showCursor(0)
            Enabled = True
            frmEZFPMessageBox.showEZFPMsgBox("Done")
        End If
    End Sub

    Private Sub rbHoverPreview2_CheckedChanged(sender As Object, e As EventArgs) Handles rbHoverPreview2.CheckedChanged
        ezfpHoverThumbnailSelection(rbHoverPreview2)
    End Sub

    Private Sub rbHoverPreview1_CheckedChanged(sender As Object, e As EventArgs) Handles rbHoverPreview1.CheckedChanged

        ezfpHoverThumbnailSelection(rbHoverPreview1)
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler. Only the button that became checked stores its Tag
    ''' value; the event from the button being unchecked writes nothing. Unlike most handlers here,
    ''' it does not check bypassUpdateConfig.
    ''' </summary>
    Private Sub ezfpHoverThumbnailSelection(opt As RadioButton)
        If opt.Checked Then
            setConfigValueByParam("ezfphoverpreview", opt.Tag)
        End If

    End Sub
    ''' <summary>
    ''' Changing the hover thumbnail count clears cached previews. It deletes videopreview rows
    ''' except those with secs = -99 and removes the vidthumbanimate jpgs from the temp folder.
    ''' </summary>
    Private Sub cmboHoverPreviewThumbnails_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboHoverPreviewThumbnails.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            validateCmboUpdateConfig(cmboHoverPreviewThumbnails, "ezfphoverthumbnails")
            ExecSQL("DELETE videopreview WHERE secs <> -99")
            KillFiles(LocalAppDataTempFolder & "\vidthumbanimate*.jpg")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user agrees and iVideoPage is 2, in which case the video category
    ''' page is regenerated. A Yes on any other page still deletes the GIFs but returns False.
    ''' </summary>
    Private Function doPromptDeleteHoverVideoGIFS() As Boolean
        Select Case frmEZFPMessageBox.showEZFPMsgBox("Delete existing hover video thumbnails?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , , , Me)
            Case MsgBoxResult.Yes
                KillFiles(ezfpVideoPreviewFolder & "*.gif")
                If iVideoPage = 2 Then
                    frmMain.doGenerateVideoCategoryPage()
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select

    End Function
    Private Sub cmboHoverPreviewThumbnailsVideoDuration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboHoverPreviewThumbnailsVideoDuration.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            validateCmboUpdateConfig(cmboHoverPreviewThumbnailsVideoDuration, "ezfphoverthumbnailsvideoduration")
            doPromptDeleteHoverVideoGIFS()
        End If
    End Sub
    Private Sub cmboHoverPreviewSpeed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboHoverPreviewSpeed.SelectedIndexChanged
        ' This handler and the timestamp handler below write their setting even while
        ' bypassUpdateConfig is set.
        validateCmboUpdateConfig(cmboHoverPreviewSpeed, "ezfphoverspeed")
    End Sub

    Private Sub chkHoverPreviewTimeStamp_CheckedChanged(sender As Object, e As EventArgs) Handles chkHoverPreviewTimeStamp.CheckedChanged
        setConfigValueByParam("ezfphovertimestamp", chkHoverPreviewTimeStamp.Checked)
    End Sub


    ''' <summary>
    ''' Strips the extension and any folder part when the extension is one of the configured image
    ''' types, matched after the asterisks are removed. Only the file's extension is lowercased. For
    ''' example, with "*.jpg" in the list, "C:\x\Folder.JPG" becomes "Folder", while "cover.txt" is
    ''' returned unchanged.
    ''' </summary>
    Public Function validateExistingVideoThumbnail(thumb As String) As String
        Dim newThumb As String = thumb
        If Split(EZFP_IMAGE_FILE_TYPES.Replace("*", ""), ";").Contains(LCase(Path.GetExtension(newThumb))) Then
            newThumb = Path.GetFileNameWithoutExtension(newThumb)
        End If
        Return newThumb
    End Function

    ''' <summary>
    ''' Nothing is treated as empty and the name is trimmed. The normalized name is shown in the
    ''' text box and saved to config, and the result is always True.
    ''' </summary>
    Public Function setExistingVideoThumbnail(thumb As String) As Boolean
        If IsNothing(thumb) Then thumb = ""
        thumb = thumb.Trim
        If thumb.Length > 0 Then
            thumb = validateExistingVideoThumbnail(thumb)
        End If
        txtExistingVideoThumbnail.Text = thumb
        setConfigValueByParam("videxistingthumbname", thumb)
        Return True
    End Function

    Private Sub txtExistingVideoThumbnail_LostFocus(sender As Object, e As EventArgs) Handles txtExistingVideoThumbnail.LostFocus
        setExistingVideoThumbnail(txtExistingVideoThumbnail.Text.Trim)
    End Sub

    Private Sub chkHoverThumbnailsDelay_CheckedChanged(sender As Object, e As EventArgs) Handles chkHoverThumbnailsDelay.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfphoverdelay", chkHoverThumbnailsDelay.Checked)
        End If
    End Sub


    Private Sub cbKeywordFix_Click(sender As Object, e As EventArgs) Handles cbKeywordFix.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Run the Incorrectly Assigned Tags fix?", MsgBoxStyle.Question, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Enabled = False
            doAdminKeywordRemoteIDFix()
            Enabled = True
            frmEZFPMessageBox.showEZFPMsgBox("Done!")
        End If
    End Sub
    Private Sub cbUndoKeywordFix_Click(sender As Object, e As EventArgs) Handles cbUndoKeywordFix.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Run the Undo Incorrectly Assigned Tags fix?", MsgBoxStyle.Question, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Enabled = False
            doUndoAdminKeywordFix()
            Enabled = True
            frmEZFPMessageBox.showEZFPMsgBox("Done!")
        End If
    End Sub

    Private Sub chkFolderTagSearchClearsOptions_CheckedChanged(sender As Object, e As EventArgs) Handles chkFolderTagSearchClearsOptions.CheckedChanged

    End Sub

    Private Sub chkSearchForMatchingContent_CheckedChanged(sender As Object, e As EventArgs) Handles chkSearchForMatchingContent.CheckedChanged

    End Sub

    Private Sub chkHighlightVideoNotFound_CheckedChanged(sender As Object, e As EventArgs) Handles chkHighlightVideoNotFound.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("highlightvideonotfound", chkHighlightVideoNotFound.Checked)
            ' The flag is set before remakeVideoPage so the rebuilt page can use it.
            HighlightLastSelectedMovie = True
            remakeVideoPage()
        End If
    End Sub

    Private Sub txtImageFileTypes_LostFocus(sender As Object, e As EventArgs) Handles txtImageFileTypes.LostFocus
        If Not bypassUpdateConfig Then
            ' The new list is saved first, then doUpdateEZFPImageFileTypes runs, and only after
            ' that is the picture type combo refreshed.
            setConfigValueByParam("imagefiletypes", txtImageFileTypes.Text)
            doUpdateEZFPImageFileTypes()
            VideoSearch.doRefreshPictureFileTypeCombo()
        End If
    End Sub


    ''' <summary>
    ''' The picture box is blanked before the lookup, so any failure leaves a white box with an
    ''' empty Tag. Such failures include having no selected value, where SelectedIndex is -1. With
    ''' no newimage this only looks up the existing image; otherwise it stores newimage for the
    ''' selected value first.
    ''' </summary>
    Private Sub doShowTagImage(Optional ByVal newimage As String = "")
        picTagImage.BackColor = Color.White
        picTagImage.Image = Nothing
        picTagImage.Tag = ""
        Try
            Dim tagcategory As String = lstMovieTagValues.Tag
            Dim str As String = doAddNewTagImage(tagcategory, lstMovieTagValues.Items(lstMovieTagValues.SelectedIndex).ToString, newimage)
            If str.Trim.Length > 0 Then
                picboximagefromstream(LocalAppTagImageFolder & "\" & tagcategory & "\" & str, picTagImage.Image)
                ' Tag holds the full path of the displayed tag image. It stays empty when the
                ' no-image placeholder is shown.
                picTagImage.Tag = LocalAppTagImageFolder & "\" & tagcategory & "\" & str
            Else
                picboximagefromstream(LocalAppDataFolder & "\graphics\noimage.jpg", picTagImage.Image)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the image file name, not the full path, of the tag in the category folder. An empty
    ''' imagepath only looks it up; a non-empty one stores that picture first. The result is "" when
    ''' the tag has invalid file name characters, the folder is missing, or an error occurs.
    ''' </summary>
    Public Function doAddNewTagImage(ByVal category As String, ByVal tag As String, ByVal imagepath As String) As String
        Dim rimg As String = ""
        Dim bDoTagImageRefresh As Boolean = False
        Try
            ' This check also runs for plain lookups, so selecting such a tag shows the message
            ' even when no image is being assigned.
            If hasInvalidFileChars(tag) Then
                frmEZFPMessageBox.showEZFPMsgBox("Tag contains invalid file name characters" & vbCrLf & vbCrLf &
                  "A file name cannot contain any of the following:" & vbCrLf & "<b>" & getInvalidFileChars() & "</b>" & vbCrLf & vbCrLf &
                  "Please rename the tag before assigning an image", MsgBoxStyle.Information, , , , , , , , , True)
                Return rimg
            End If

            ' The category folder is created only when an image is being added. In that case the
            ' tag information is refreshed afterwards.
            If imagepath.Trim.Length > 0 AndAlso Not Directory.Exists(LocalAppTagImageFolder & "\" & category) Then
                System.IO.Directory.CreateDirectory(LocalAppTagImageFolder & "\" & category)
                bDoTagImageRefresh = True
            End If
            If Directory.Exists(LocalAppTagImageFolder & "\" & category) Then
                Dim imgfname As String = getTagImageFilename(category, tag)
                If imagepath.Trim.Length > 0 Then
                    Dim oldimgfname As String = imgfname
                    If imgfname.Trim.Length > 0 Then
                        ' The displayed picture is released before its file is replaced.
                        picTagImage.Image = Nothing
                    Else
                        ' A tag with no image yet gets a file named after the tag value.
                        imgfname = tag & ".jpg"
                    End If
                    ' Tag images are always stored as .jpg under the existing base name, so
                    ' replacing "Rock.png" with a new picture yields "Rock.jpg" and the old file
                    ' is deleted once the copy succeeds.
                    imgfname = System.IO.Path.GetFileNameWithoutExtension(imgfname) & ".jpg"
                    ' Non-jpg sources are saved as a JPEG to a fixed temp file, which is deleted
                    ' first, and that file becomes the copy source.
                    If Not LCase(System.IO.Path.GetExtension(imagepath)).Equals(".jpg") Then
                        KillFiles(LocalAppDataTempFolder & "\tagimage.jpg")
                        'convert image to jpg for wmp display purposes
                        Using bmp As New Bitmap(imagepath)
                            bmp.Save(getNativePath(LocalAppDataTempFolder & "\tagimage.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
                        End Using
                        imagepath = LocalAppDataTempFolder & "\tagimage.jpg"
                    End If
                    ' A previous image of the same name is overwritten; one with another name is
                    ' deleted after the copy.
                    System.IO.File.Copy(imagepath, LocalAppTagImageFolder & "\" & category & "\" & imgfname, True)
                    ' The old file is removed only when its name differs ignoring case, so
                    ' "Rock.png" is deleted after "Rock.jpg" is written, but "rock.JPG" is not.
                    If oldimgfname.Trim.Length > 0 AndAlso Not oldimgfname.Equals(imgfname, StringComparison.OrdinalIgnoreCase) Then
                        KillFiles(LocalAppTagImageFolder & "\" & category & "\" & oldimgfname)
                    End If
                    If bDoTagImageRefresh Then
                        Call updateTagInformation(True)
                    End If
                End If
                ' For a lookup this is whatever getTagImageFilename returned, which may be empty.
                If imgfname.Trim.Length > 0 Then
                    rimg = imgfname
                Else
                    rimg = ""
                End If
            Else
                rimg = ""
            End If
        Catch ex As Exception
            ' Errors are reported only when an image was being added; a failed lookup silently
            ' returns "".
            If imagepath.Trim.Length > 0 Then frmEZFPMessageBox.showEZFPMsgBox(ex.Message)
        End Try
        Return rimg
    End Function



End Class
