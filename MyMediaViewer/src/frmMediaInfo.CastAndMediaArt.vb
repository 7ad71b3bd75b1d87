' Runs the media info window: it saves and restores splitter positions, renames the media file,
' handles cast actions and manages the media art panel list. When the form is hidden it writes the
' splitter distances, and `initConfig` reads them back in the same order when it is shown.
' Background workers `bgwCast` and `bgwMediaArt` fill the cast and media art pages. Before
' restarting either worker, its init method cancels any running job and pumps messages until that
' job stops. Media art commands find `EZFPMediaArtPanel` controls inside `pnlMediaArt` by exact
' type and act on the selected one, passing image data through a temp file named
' `mediaart<ID>.jpg`. Several paint handlers draw one-pixel borders on header and button panels.
Imports System.ComponentModel
Imports SharpCompress
Imports System.IO
Imports System.Data.SqlServerCe
Imports HtmlAgilityPack
Imports TAFactory.IconPack
Imports MadMilkman.Ini

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Restores the six splitter distances from the `mediainfo_splitters` config value, which is
    ''' split on `UDELIM` in the same order the `VisibleChanged` handler writes it. If a value fails
    ''' `CInt` or an index is absent, the exception is swallowed and the remaining assignments are
    ''' skipped. Splitters already set keep their new values.
    ''' </summary>
    Private Sub initConfig()

        Try

            Dim arrLen() = Split(getConfigValueByParam("mediainfo_splitters"), UDELIM)

            If arrLen.Length > 1 Then
                splitContainerMainContent.SplitterDistance = CInt(arrLen(0))
                splitDetailsAndAssignedTags.SplitterDistance = CInt(arrLen(1))
                splitAssignedTagsAndButtons.SplitterDistance = CInt(arrLen(2))
                splitThumbAndInfo.SplitterDistance = CInt(arrLen(3))
                splitContainerLeftMediaInfo.SplitterDistance = CInt(arrLen(4))
                splitDescriptionAndCast.SplitterDistance = CInt(arrLen(5))
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Showing the form resets `mouseEvent`, reapplies colors, restores splitters and sets the web
    ''' zoom. Hiding it saves the current splitter layout. The fade call runs in both cases.
    ''' </summary>
    Private Sub frmMediaInfo_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then
            mouseEvent = 0
            recolorMe()
            initConfig()
            setFormWebZoom(Me)
        Else
            Dim configValueString As String = ""
            ' The order here must match the indexes `initConfig` reads, from main content through
            ' to description/cast, or restored distances land on the wrong splitters.
            configValueString = splitContainerMainContent.SplitterDistance & UDELIM & splitDetailsAndAssignedTags.SplitterDistance & UDELIM & splitAssignedTagsAndButtons.SplitterDistance & UDELIM & splitThumbAndInfo.SplitterDistance & UDELIM & splitContainerLeftMediaInfo.SplitterDistance & UDELIM & splitDescriptionAndCast.SplitterDistance

            setConfigValueByParam("mediainfo_splitters", configValueString, Nothing, False, False)
        End If

        doFadeOutForm(Me, True)

    End Sub

    ''' <summary>
    ''' Draws a one-pixel border on the left edge only; `DrawBorder` takes width/style triples for
    ''' left, top, right and bottom, and the last three widths are 0.
    ''' </summary>
    Private Sub pnlFilenameAndInfo_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlFilenameAndInfo.Paint

        Dim colorBorder As Color = ColorTranslator.FromHtml("#D3D3D3")
        Dim size As Integer = 1
        ControlPaint.DrawBorder(e.Graphics, pnlFilenameAndInfo.ClientRectangle, colorBorder, size, ButtonBorderStyle.Solid, colorBorder, 0, ButtonBorderStyle.Solid, colorBorder, 0, ButtonBorderStyle.Solid, colorBorder, 0, ButtonBorderStyle.Solid)

    End Sub

    Public Sub doDownloadCastImagesWrapper(ByVal catIdx As Integer)

        doDownloadCastImages(catIdx)

    End Sub

    Public Sub doHideTagCategory(ByVal catIdx As Integer)

        addTagCategoryMenu_OnClick(4, catIdx)

    End Sub

    Private Sub picAddTagCategory_Click(sender As Object, e As EventArgs) Handles picAddTagCategory.Click
        VideoSearch.menuAddTagCategory.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub picTagCategoryOptions_Click(sender As Object, e As EventArgs) Handles picTagCategoryOptions.Click
        configureTags()
    End Sub

    Private Sub picTagCategoryOptions_Paint(sender As Object, e As PaintEventArgs) Handles picTagCategoryOptions.Paint

        doPaintTagSettingsOptionButtons(e, picTagCategoryOptions, My.Resources.ezfp_tag_category_settings)

    End Sub

    Private Sub picAddTagCategory_Paint(sender As Object, e As PaintEventArgs) Handles picAddTagCategory.Paint

        doPaintTagSettingsOptionButtons(e, picAddTagCategory, My.Resources.ezfp_tag_category_add)

    End Sub

    ''' <summary>
    ''' Renames the current media file from the filename text box. On another thread it hands off to
    ''' `doInvokeRenameFile` instead of touching controls. If no rename happens, the box and the
    ''' embedded page are reset to the existing name.
    ''' </summary>
    Private Sub doRenameMediaFile()
        If runOnDifferentThread Then
            doInvokeRenameFile()
        Else
            If txtFilename.Enabled = True Then
                Dim renamed As Boolean = False
                Dim newfilename As String = txtFilename.Text.Trim()

                If newfilename.Length > 0 Then
                    Dim fname As String = Path.GetFileNameWithoutExtension(currentContentInfo)
                    Dim folderpath As String = Path.GetDirectoryName(currentContentInfo)
                    folderpath = addSlash(folderpath)
                    Dim ext As String = Path.GetExtension(currentContentInfo)

                    ' A name that differs only in letter case is treated as unchanged, so
                    ' `LCase("Clip")` = `LCase("clip")` skips the rename. Invalid filename
                    ' characters are stripped only after this comparison.
                    If newfilename <> fname AndAlso newfilename <> "" And LCase(newfilename) <> LCase(fname) Then
                        For Each invalidchar In Path.GetInvalidFileNameChars
                            If newfilename.Contains(invalidchar) Then
                                newfilename = Replace(newfilename, invalidchar, "")
                            End If
                        Next

                        Select Case mediaType
                            Case mmDatabaseTypeEnum.MOVIE
                                ' After a successful movie rename, the info dialog is reopened on
                                ' the new full path built from folder, new name and the original
                                ' extension.
                                If frmMain.doEZFPRenameVideo(folderpath, fname, newfilename, ext, currentContentID, True, False) Then
                                    renamed = True
                                    frmMain.showMovieInfoDialog(folderpath & newfilename & ext, False, False, False, False, -1, -1, -1, -1, "", -1, False)
                                End If
                            Case mmDatabaseTypeEnum.PICTURE

                                ' For pictures the old name is passed with its extension, unlike
                                ' the movie call. The dialog is then reopened by content index
                                ' rather than by path.
                                If frmMain.doEZFPRenameImage(folderpath, fname & ext, newfilename, ext, currentContentID, True, False) Then
                                    renamed = True
                                    frmMain.showPictureInfoDialog(currentContentIdx, -1, -1)
                                End If
                        End Select
                    End If
                End If

                ' Also covers an empty name, an unchanged name, a non-editable box and a failed
                ' rename. The text box shows the name with extension, while the page's
                ' `filenameValue` variable gets it without.
                If Not renamed Then
                    txtFilename.Text = Path.GetFileName(currentContentInfo)
                    execJSScript(wbMediaInfoMainDetails, "$(""#display_filename"").text(""" & toJSStringContent(Path.GetFileName(currentContentInfo)) & """);", False)
                    execJSScript(wbMediaInfoMainDetails, "filenameValue = """ & toJSStringContent(Path.GetFileNameWithoutExtension(currentContentInfo)) & """;", False)
                End If
            End If
        End If
    End Sub

    Private Shared Function toJSStringContent(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In If(value, "")
            Dim code As Integer = AscW(c)
            If c = """"c OrElse c = "'"c OrElse c = "\"c OrElse c = "<"c OrElse c = ">"c OrElse c = "&"c OrElse code < 32 OrElse code = &H2028 OrElse code = &H2029 Then
                sb.Append("\u" & code.ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' When `runOnDifferentThread` is set, the filename, description and title boxes are disabled;
    ''' otherwise their enabled state is left unchanged.
    ''' </summary>
    Public Sub doToggleEditableFields()
        If runOnDifferentThread Then
            txtFilename.Enabled = False
            txtDescription.Enabled = False
            txtTitle.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Prompts for an image source through the custom message box and reads the reply from `data`.
    ''' A reply starting with `http` in any letter case is downloaded first and the returned value
    ''' is used as the image source; any other non-empty reply is used as given. An empty reply adds
    ''' nothing.
    ''' </summary>
    Private Sub cbAddArt_Click(sender As Object, e As EventArgs) Handles cbArtAdd.Click
        Dim data As String = ""

        frmEZFPMessageBox.showEZFPMsgBox("", CType(3999, MsgBoxStyle), MsgBoxStyle.OkCancel, "EazyFlixPix",
                                         "", False, False, Nothing, 0, data,
                                         False, 0, False, 0, New Size(), False, False, Nothing,
                                         False, "", False, False, "", False, False, False, False)

        If data.Length > 0 Then
            If LCase(data).StartsWith("http") Then

                data = downloadfile(data, "", "", "", "", False, False, "", False, False, False, False, "", False)

            End If

            insertImageAsMediaArt(CInt(currentContentID), data, 0, False, True, False, "", "", "", "", "", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Highlights and scrolls to every media art panel whose `ID` matches. The exact-type test
    ''' skips controls of other types, including subclasses.
    ''' </summary>
    Public Sub highlightMediaByID(ByVal ID As Integer)

        Dim allFoundControls As New List(Of Control)

        For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

            If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then

                If DirectCast(item, EZFPMediaArtPanel).ID = ID Then

                    DirectCast(item, EZFPMediaArtPanel).doHighlightMe()

                    pnlMediaArt.ScrollControlIntoView(item)

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Disposes every media art panel found under `pnlMediaArt` so the page can be refilled by the
    ''' background worker.
    ''' </summary>
    Private Sub disposeMediaArt()

        Dim allFoundControls As New List(Of Control)

        For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

            If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then

                item.Dispose()

            End If

        Next

    End Sub

    Public Sub doResetMediaArtPage(Optional hasselected As Boolean = False)

        disposeMediaArt()

    End Sub

    Public Sub doToggleDetailTag(ByVal hide As Boolean)

    End Sub

    ''' <summary>
    ''' Handles a cast menu command: 1 and 3 edit, 2 searches, 4 deletes. With a valid video item,
    ''' `_ID` is a media art ID; otherwise it is an index into the movie or picture keyword tags.
    ''' Any exception is swallowed, so a failed command leaves the page as it was.
    ''' </summary>
    Public Sub doCastOptions(ByVal _ID As Integer, _cmd As Integer)
        Try

            Dim isFanArt = frmMain.isValidVideoItem()

            If Not isFanArt Then
                Dim tmpTag = ""
                Dim tmpCategory = ""

                getTagAndCategoryFromAssignedTagsByIdx(_ID, If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords), tmpTag, tmpCategory)

                Select Case _cmd
                    Case 1
                        doEditTagInfo(_ID, 1, "", "", True)
                    Case 2
                        doGlobalAdvancedQuickTagSearch(tmpTag, 0)
                    Case 3
                        doEditTagInfo(_ID, 1, "", "", True)
                    Case 4
                        doGlobalDeleteTag(_ID, 1)
                        ' The cast page is rebuilt after a tag delete so the removed entry
                        ' disappears; command 0 is used here with no keyword dictionary.
                        doInitCastPage(0, "[NONE]", Nothing)
                End Select
            Else

                Dim castMediaArt = getCastFromMediaArt(_ID, False)

                If Not IsNothing(castMediaArt) Then
                    Select Case _cmd
                        Case 1
                            frmMain.doShowTagInfo(castMediaArt.Tag, castMediaArt.Category, -1, 0, False)
                        Case 2
                            ' The search term falls back to `Name1` and `Name2` joined by a space
                            ' when the tag is blank; for example `Tag` "" with names "Ann" and
                            ' "Lee" searches "Ann Lee".
                            Dim tmpname As String = If(castMediaArt.Tag, "")
                            If tmpname.Trim().Length = 0 Then
                                tmpname = castMediaArt.Name1 & " " & castMediaArt.Name2
                            End If
                            tmpname = tmpname.Trim()

                            doGlobalAdvancedQuickTagSearch(tmpname, 0)

                        Case 3

                            ' The current image source is read from the cast page with jQuery, so
                            ' the edit dialog starts from the picture already shown.
                            frmEditCast.setMyMediaArtData(castMediaArt, wbCast.Document.InvokeScript("eval", New Object() {"$('#cast-img-" & _ID & "').attr('src');"}), 1, True)

                            If frmEditCast.ShowDialog(Me) = DialogResult.OK Then

                                Dim castimg As String = getTagImageByCategory(castMediaArt.Category, frmEditCast.txtName.Text, False)

                                ' The tick count appended as a query string gives the image a new
                                ' URL, so the browser reloads it instead of showing a cached copy.
                                execJSScript(wbCast, "$(""#cast-img-" & _ID & """).attr(""src"", """ & EscapeHTML(castimg) & "?" & DateTime.Now.Ticks.ToString() & """);", False)
                                execJSScript(wbCast, "$(""#cast-name-" & _ID & """).text(""" & EscapeHTML(frmEditCast.txtName.Text) & """);", False)
                                If frmEditCast.txtName.Text.Length > 0 Then
                                    execJSScript(wbCast, "$(""#cast-name-container"").show();", False)
                                Else
                                    execJSScript(wbCast, "$(""#cast-name-container"").hide();", False)
                                End If
                                execJSScript(wbCast, "$(""#cast-desc-" & _ID & """).text(""" & EscapeHTML(frmEditCast.txtCharacter.Text) & """);", False)
                            End If

                        Case 4
                            ' For fan art, the media art row is deleted first. Entries flagged `T`
                            ' or `V` also delete their matching keyword tag.
                            ExecSQL("DELETE mediaart WHERE id = {0}", castMediaArt.ID)

                            Select Case castMediaArt.Flag
                                Case "T", "V"
                                    ' `doGlobalDeleteTag` takes an index, so the keyword keys are
                                    ' sorted and the case-insensitive position of this tag is
                                    ' passed. Only the first match is deleted.
                                    Dim tagArray As List(Of String) = g_movieInfoKeywords.Keys.ToList()

                                    tagArray.Sort()

                                    For tagCount As Integer = 0 To tagArray.Count - 1
                                        If LCase(tagArray(tagCount)).Equals(LCase(castMediaArt.Tag)) Then
                                            doGlobalDeleteTag(tagCount, 1)
                                            Exit For
                                        End If
                                    Next

                            End Select

                            doInitCastPage(1, "[NONE]", g_movieInfoKeywords)

                    End Select
                    ' `disposeMe` runs after every command on the resolved cast entry, including
                    ' the edit dialog path.
                    castMediaArt.disposeMe()
                End If

            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows a cast image full size. Fan art goes through `GlobalShowCastImage`; otherwise the
    ''' tag's image path is built as `LocalAppTagImageFolder\category\file`. If no filename is found
    ''' the path stays empty, `File.Exists` is false and nothing is shown.
    ''' </summary>
    Public Sub showCastImage(ByVal _ID As Integer)
        Dim tmpFilename = ""
        Dim isFanArt = frmMain.isValidVideoItem()

        Select Case isFanArt
            Case True
                GlobalShowCastImage(_ID, False)
            Case Else
                Dim tmpTag = ""
                Dim tmpCategory = ""
                getTagAndCategoryFromAssignedTagsByIdx(_ID, If(mediaType = mediaTypes.movies, g_movieInfoKeywords, g_pictureInfoKeywords), tmpTag, tmpCategory)

                If tmpTag.Length > 0 And tmpCategory.Length > 0 Then
                    tmpFilename = getTagImageFilename(tmpCategory, tmpTag)

                    If tmpFilename.Length > 0 Then
                        tmpFilename = LocalAppTagImageFolder & "\" & tmpCategory & "\" & tmpFilename
                    End If
                    If File.Exists(tmpFilename) Then
                        doShowMaxMediaImage(_ID.ToString, tmpFilename, False)
                    End If
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Restarts the cast worker, except for pictures, which have no cast page. A running job is
    ''' cancelled, and `DoEvents` keeps the UI responsive until it finishes, because
    ''' `RunWorkerAsync` cannot start while the worker is busy.
    ''' </summary>
    Public Sub doInitCastPage(cmd As Integer, Optional highlightCastByName As String = "[NONE]", Optional keywords As Dictionary(Of String, String) = Nothing)

        If mediaType <> mmDatabaseTypeEnum.PICTURE Then
            If bgwCast.IsBusy Then
                bgwCast.CancelAsync()
                Do While bgwCast.IsBusy
                    DoEvents(False)
                Loop
            End If

            If Not bgwCast.IsBusy Then
                Dim cbp As New CastBackgroundParams(cmd, highlightCastByName, keywords, "", -1, "")

                bgwCast.RunWorkerAsync(cbp)
            End If

        End If

    End Sub

    Public Sub doCancelCastPage()

        If bgwCast.IsBusy Then

            bgwCast.CancelAsync()

        End If

    End Sub

    ''' <summary>
    ''' Waits out any running media art job first. With `hide` set, it only clears
    ''' `bShowingMediaArtTab` and returns without reloading. Otherwise it disposes the old panels
    ''' and hides `pnlMediaArt` while the worker loads `mediaID`.
    ''' </summary>
    Public Sub doInitMediaArtPage(ByVal mediaID As Integer, Optional ByVal hide As Boolean = False)

        If bgwMediaArt.IsBusy Then
            bgwMediaArt.CancelAsync()
            Do While bgwMediaArt.IsBusy
                DoEvents(False)
            Loop
        End If

        Select Case hide
            Case False
                bShowingMediaArtTab = True
            Case True
                bShowingMediaArtTab = False
                Exit Sub
        End Select

        doResetMediaArtPage()

        If Not bgwMediaArt.IsBusy Then
            pnlMediaArt.Visible = False
            bgwMediaArt.RunWorkerAsync(mediaID)
        End If

    End Sub

    ''' <summary>
    ''' Dispatches a media art panel command by number, as labelled on each case. Moves, thumbnail
    ''' and save-as act on whichever panel is currently selected, not on `ID`.
    ''' </summary>
    Private Sub MediaArtCommand(cmd As Integer, ID As Integer, remoteID As Integer, selected As Boolean, imagetype As Integer, description As String, isLocalImage As Boolean, updateCast As Boolean)

        Select Case cmd
            Case 1 'select
                Dim allFoundControls As New List(Of Control)

                For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

                    If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then

                        ' Select clears `selected` on every other panel; the clicked panel is not
                        ' changed here.
                        If CType(item, EZFPMediaArtPanel).ID <> ID Then
                            CType(item, EZFPMediaArtPanel).selected = False
                        End If
                    End If

                Next
            Case 2 'view image
                If ID > -1 Then

                    Dim allFoundControls As New List(Of Control)

                    For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

                        If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then

                            If CType(item, EZFPMediaArtPanel).ID = ID Then
                                ' The image is written to the temp folder before the viewer opens,
                                ' and the viewer is given only the ID. The loop exits at the first
                                ' match.
                                CType(item, EZFPMediaArtPanel).SaveImageToTempFolder()
                                doShowMaxMediaImage(CStr(ID), "", False)
                                Exit Sub
                            End If
                        End If

                    Next

                End If
            Case 3 'update image type
                ExecSQL("UPDATE mediaart SET imagetype = {0}, description = {1} WHERE ID = {2}", _
                        imagetype _
                        , description _
                        , ID _
                        )

            Case 4 'move up
                doMoveMediaArt(-1)

            Case 5 'move down
                doMoveMediaArt(1)
            Case 6 'set image as thumbnail

                doSetMediaArtAsThumbnail()

            Case 7 'Save current image as...

                doSaveMediaArtAsImage()
            Case 8
                doRemoveMediaArt(False)
        End Select


    End Sub

    ''' <summary>
    ''' Moves the selected panel one step: `inc` -1 moves it up and 1 moves it down. Positions run
    ''' from 1 to the panel count. For example, with 5 panels, position 1 with `inc` -1 gives 0,
    ''' which fails the range check, so nothing changes.
    ''' </summary>
    Private Sub doMoveMediaArt(ByVal inc As Integer)
        Dim allFoundControls As New List(Of Control)
        Dim count = 0

        For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

            If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then
                count = count + 1
            End If
        Next

        For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

            If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then

                If CType(item, EZFPMediaArtPanel).selected Then
                    If CType(item, EZFPMediaArtPanel).position + inc >= 1 And CType(item, EZFPMediaArtPanel).position + inc <= count Then
                        ' The database order is updated first, and the controls are then
                        ' rearranged to match.
                        doReorderMediaArt(CInt(currentContentID), CType(item, EZFPMediaArtPanel).position, CType(item, EZFPMediaArtPanel).position + inc)

                        ' The neighbour being swapped with sits one child index away, in the
                        ' direction opposite to `inc`. It takes over the moved panel's old
                        ' position number.
                        Dim index = CType(item, EZFPMediaArtPanel).Parent.Controls.GetChildIndex(item)
                        Select Case inc
                            Case -1
                                index = index + 1
                            Case 1
                                index = index - 1
                        End Select

                        CType(CType(item, EZFPMediaArtPanel).Parent.Controls.Item(index), EZFPMediaArtPanel).position = CType(item, EZFPMediaArtPanel).position

                        CType(item, EZFPMediaArtPanel).position = CType(item, EZFPMediaArtPanel).position + inc
                        ' The child index shifts by `-inc`. For example, a panel at position 3 and
                        ' child index 2 moving up ends at position 2 and child index 3, while the
                        ' neighbour at index 3 moves to position 3.
                        CType(item, EZFPMediaArtPanel).Parent.Controls.SetChildIndex(item, CType(item, EZFPMediaArtPanel).Parent.Controls.GetChildIndex(item) - inc)

                        highlightMediaByID(CType(item, EZFPMediaArtPanel).ID)

                        Exit Sub
                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Draws only a one-pixel top border in a shade derived from the page header color, and only
    ''' while the description panel is shown.
    ''' </summary>
    Private Sub pnlDetailsTopPanel_Paint(sender As Object, e As PaintEventArgs) Handles pnlDetailsTopPanel.Paint


        If splitDescriptionAndCast.Panel1Collapsed = False Then

            Dim borderColor As Color = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)

            ControlPaint.DrawBorder(e.Graphics,
                    pnlDetailsTopPanel.ClientRectangle,
                    borderColor,
                    0,                           ' Left
                    ButtonBorderStyle.Solid,
                    borderColor,
                    1,                           ' Top
                    ButtonBorderStyle.Solid,
                    borderColor,
                    0,                           ' Right
                    ButtonBorderStyle.Solid,
                    borderColor,
                    0,                           ' Bottom
                    ButtonBorderStyle.Solid)
        End If

    End Sub


    Private Sub pnlTagsTopPanel_Paint(sender As Object, e As PaintEventArgs) Handles pnlTagsTopPanel.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, pnlTagsTopPanel.ClientRectangle, 1, "#D3D3D3")
    End Sub

    Private Sub pnlMediaArtControls_Paint(sender As Object, e As PaintEventArgs) Handles pnlMediaArtControls.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, pnlMediaArtControls.ClientRectangle, 1, "#D3D3D3")
    End Sub

    Private Sub pnlTMDBImportControls_Paint(sender As Object, e As PaintEventArgs) Handles pnlTMDBImportControls.Paint
        doDrawControlBorder(False, False, True, False, e.Graphics, pnlTMDBImportControls.ClientRectangle, 1, "#D3D3D3")
    End Sub

    Private Sub pnlBrowserTopControls_Paint(sender As Object, e As PaintEventArgs) Handles pnlBrowserTopControls.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, pnlBrowserTopControls.ClientRectangle, 1, "#D3D3D3")
    End Sub

    ''' <summary>
    ''' After a Yes answer, the first selected panel saves its image to `mediaart&lt;ID&gt;.jpg` in
    ''' the temp folder, and that path becomes the video thumbnail.
    ''' </summary>
    Private Sub doSetMediaArtAsThumbnail()

        If frmEZFPMessageBox.showEZFPMsgBox("Make this image the video thumbnail?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix",
                                            "", False, False, Nothing, 0, "",
                                            False, 0, False, 0, New Size(), False, False, Nothing,
                                            False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then

            Dim allFoundControls As New List(Of Control)
            For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

                If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then
                    If CType(item, EZFPMediaArtPanel).selected Then

                        CType(item, EZFPMediaArtPanel).SaveImageToTempFolder()

                        updateMediaThumbnail(LocalAppDataTempFolder & "\mediaart" & CType(item, EZFPMediaArtPanel).ID & ".jpg", False)

                        Exit For

                    End If
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' The dialog's `Tag` remembers the last folder used, so the next save opens there. Only the
    ''' first selected panel is copied, and only if its temp image file exists; the copy overwrites
    ''' whatever file the dialog picked.
    ''' </summary>
    Private Sub doSaveMediaArtAsImage()

        SaveFileDialog1.Title = "Save image as"
        If SaveFileDialog1.Tag <> "" Then
            SaveFileDialog1.InitialDirectory = SaveFileDialog1.Tag
        End If

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim filepath = SaveFileDialog1.FileName

            If filepath.Trim.Length > 0 Then

                SaveFileDialog1.Tag = splitFileAndPath(filepath, True)

                Dim allFoundControls As New List(Of Control)
                For Each item As Control In GetAllControlsRecursive(allFoundControls, pnlMediaArt)

                    If item.[GetType]() Is GetType(EZFPMediaArtPanel) Then
                        If CType(item, EZFPMediaArtPanel).selected Then

                            CType(item, EZFPMediaArtPanel).SaveImageToTempFolder()

                            If File.Exists(LocalAppDataTempFolder & "\mediaart" & CType(item, EZFPMediaArtPanel).ID & ".jpg") Then
                                FileCopy(LocalAppDataTempFolder & "\mediaart" & CType(item, EZFPMediaArtPanel).ID & ".jpg", filepath)
                            End If

                            Exit For

                        End If
                    End If

                Next

            End If

        End If

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' The border rectangle is three pixels shorter than the panel, so the line sits slightly above
    ''' the bottom edge.
    ''' </summary>
    Private Sub pnlDetailsTopButtons_Paint(sender As Object, e As PaintEventArgs) Handles pnlDetailsTopButtons.Paint
        doDrawControlBorder(False, True, False, False, e.Graphics, New Rectangle(0, 0, pnlDetailsTopButtons.Width, pnlDetailsTopButtons.Height - 3), 1, "#D3D3D3")
    End Sub
End Class
