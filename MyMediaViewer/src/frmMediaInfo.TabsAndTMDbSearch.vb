' Drives the detail area of the media-info form. It switches between the overview, tag-category,
' media-art and web-site views by collapsing split-container panels, and steers an embedded
' browser toward movie-database or other site searches. Search text comes from the title box or,
' failing that, from the file name, stripped of punctuation. For movies a background worker checks
' whether that text yields TMDb results and then navigates the browser to the search page, while a
' timer polls the loaded page. A second worker reads media-art rows from the local database and
' hands them one at a time to the UI thread, which builds a panel for each. Helpers also remove
' art rows with their cached files, and compare a downloaded performer image with the stored one
' before it is replaced.
Imports MadMilkman.Ini
Imports Microsoft.Win32
Imports System.Data.Entity
Imports System.Data.SqlServerCe
Imports System.Security.Permissions

Partial Public Class frmMediaInfo
    Inherits MyMediaViewer.EZFPManagedContainer

    '- 2.4 sub
    Public Sub doToggleDetailsInfo(ByVal cmd As Integer)
        ' cmd picks the view: 1 is the overview, 2 is tag categories, 3 is the TMDb web tab and 4
        ' is media art. Any other value changes nothing.
        Select Case cmd
            Case 1
                ' The page-polling timer is stopped in every non-web view so tmrTMDb_Tick does not
                ' parse the browser while it is hidden. Case 3 is the one path that can turn it
                ' back on.
                tmrTMDb.Enabled = False
                Call doSelectEZFPTab(lblShowOverview)

                splitMediaArt.Panel1Collapsed = False                   '- Show title, description, cast, and breadcrumbs 
                splitMediaArt.Panel2Collapsed = True                    '- Hide media art

                splitTMDB.Panel1Collapsed = False                       '- Show title, description, and cast
                splitTMDB.Panel2Collapsed = True                        '- Hide Visitor Web page

                splitDetailsAndTag.Panel1Collapsed = False              '- Show title, description, cast, and breadcrumbs
                splitDetailsAndTag.Panel2Collapsed = True               '- Hide tag categories

                '-Dont' hide existing tags
                splitDetailsAndAssignedTags.Panel2Collapsed = False     '- populate our assigned tags below our description and cast 
            Case 2
                tmrTMDb.Enabled = False
                Call doSelectEZFPTab(lblShowTagCategories)

                splitDetailsAndTag.Panel2Collapsed = False              '- Show tag categories
                splitDetailsAndTag.Panel1Collapsed = True               '- Hide title, cast, and breadcrumbs

                splitMediaArt.Panel1Collapsed = False
                splitMediaArt.Panel2Collapsed = True

                splitTMDB.Panel1Collapsed = False
                splitTMDB.Panel2Collapsed = True

                splitDetailsAndAssignedTags.Panel2Collapsed = False     '- populate our assigned tags below our tag categories   '  [ tag categories go here ]    '  [ assigned tags ]                           
            ' Goes through the same path as clicking the TMDb label without its drop-down, so for
            ' movies the timer restarts and a title search may begin.
            Case 3
                HelperMenuClick(1, lblShowTMDB)
            Case 4
                tmrTMDb.Enabled = False
                Call doSelectEZFPTab(lblShowMediaArt)
                splitDetailsAndTag.Panel2Collapsed = False      '- Show tag categories
                splitDetailsAndTag.Panel1Collapsed = True       '- Hide title, cast, and breadcrumbs

                splitMediaArt.Panel2Collapsed = False           '- Show media art
                splitMediaArt.Panel1Collapsed = True            '- Hide title, cast, and breadcrumbs, tag categories

                ' Only the media-art view hides the assigned-tags strip; views 1 and 2 keep it
                ' below their content.
                splitDetailsAndAssignedTags.Panel2Collapsed = True
        End Select

    End Sub

    ''' <summary>
    ''' Does nothing unless the TMDb tab is checked. Movies go through the title search, which may
    ''' start the background worker. Other media types just load the site's base address.
    ''' </summary>
    Private Sub doNavigateTMDB()
        '- 2.5 sub
        If lblShowTMDB.IsChecked Then
            If mediaType = mediaTypes.movies Then
                Call getTMDbSearchResultsByTitle()
            Else
                Call navDefaultCustomWebsite(TMDB_BASE_URL)
            End If
        End If
    End Sub

    Private Sub lblShowOverview_Click(sender As Object, e As EventArgs) Handles lblShowOverview.Click
        Call doToggleDetailsInfo(1)
    End Sub

    ''' <summary>
    ''' t is the site number passed on to HelperMenuClick. A click on the label's drop-down part
    ''' opens the site chooser instead of switching sites.
    ''' </summary>
    Private Sub WebMenuWrapper(ByVal t As Integer, ByRef _EZFP_Label As EZFP_Label)
        If _EZFP_Label.isDropDownClick Then
            ' Converting the label's origin to screen coordinates and adding its height places the
            ' popup flush under the label's bottom-left corner.
            Dim p As Point = _EZFP_Label.PointToScreen(New Point(0, 0))

            popupHelperWebsites.Show(p.X, p.Y + _EZFP_Label.Height)
        Else
            Call HelperMenuClick(t, _EZFP_Label)
        End If
    End Sub

    Private Sub lblShowTMDB_Click(sender As Object, e As EventArgs) Handles lblShowTMDB.Click
        Call WebMenuWrapper(1, lblShowTMDB)
    End Sub

    Private Sub lblShowIMDB_Click(sender As Object, e As EventArgs) Handles lblShowIMDB.Click
        Call WebMenuWrapper(2, lblShowIMDB)
    End Sub

    Private Sub lblShowIAFD_Click(sender As Object, e As EventArgs) Handles lblShowIAFD.Click
        Call WebMenuWrapper(3, lblShowIAFD)
    End Sub

    Private Sub lblShowGoogle_Click(sender As Object, e As EventArgs) Handles lblShowGoogle.Click
        Call WebMenuWrapper(4, lblShowGoogle)
    End Sub

    ''' <summary>
    ''' All four site labels are hidden first and then only the chosen one is shown, so the strip
    ''' holds one site at a time and the other sites are reached through the popup.
    ''' </summary>
    Private Sub HelperMenuClick(ByVal t As Integer, ByRef _EZFP_Label As EZFP_Label)
        '-            1 = TMDb, 2 = IMDB, 3 = IAFD, 4 = Google

        lblShowTMDB.Visible = False
        lblShowIMDB.Visible = False
        lblShowIAFD.Visible = False
        lblShowGoogle.Visible = False

        _EZFP_Label.Visible = True
        doSelectEZFPTab(_EZFP_Label)

        Call doCustomWebToggle()

        Select Case t
            Case 1
                If mediaType = mediaTypes.movies Then
                    ' For movies the timer keeps tmrTMDb_Tick parsing the browser page. For other
                    ' media types the second panel of splitTMDbMainPanel is collapsed instead.
                    tmrTMDb.Enabled = True
                Else
                    If splitTMDbMainPanel.Panel2Collapsed = False Then
                        splitTMDbMainPanel.Panel2Collapsed = True
                    End If
                End If

                Call doNavigateTMDB()

                Call frmDidYouKnow.showTips(18, Me, False, False, False, False, Nothing, "")
            ' Sites 2 to 4 stop the TMDb poller, collapse the same panel, and navigate to a search
            ' address that getWebsiteSearchURL builds from t and the cleaned search text.
            Case 2, 3, 4
                tmrTMDb.Enabled = False

                If splitTMDbMainPanel.Panel2Collapsed = False Then
                    splitTMDbMainPanel.Panel2Collapsed = True
                End If

                Dim _search As String = getWebsiteSearchText()

                Call navDefaultCustomWebsite(getWebsiteSearchURL(t, _search, 1))
        End Select

    End Sub

    '- 2.4 sub
    Private Sub lblShowMediaArt_Click(sender As Object, e As EventArgs) Handles lblShowMediaArt.Click
        Call doToggleDetailsInfo(4)
    End Sub

    '- 2.4 sub
    Private Sub lblShowTagCategories_Click(sender As Object, e As EventArgs) Handles lblShowTagCategories.Click
        Call doToggleDetailsInfo(2)
    End Sub

    ''' <summary>
    ''' Both paint handlers draw a one-pixel solid border on all four sides. The colour is computed
    ''' from the page-header back colour on every paint, so the border follows the current colour
    ''' scheme.
    ''' </summary>
    Private Sub pnlDescriptionAndCast_Paint(sender As Object, e As PaintEventArgs) Handles pnlDescriptionAndCast.Paint
        Dim _highlightBorder As Color

        _highlightBorder = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)

        ControlPaint.DrawBorder(e.Graphics, pnlDescriptionAndCast.ClientRectangle, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid)
    End Sub

    Private Sub pnlMediaDetailsBackFill_Paint(sender As Object, e As PaintEventArgs) Handles pnlMediaDetailsBackFill.Paint
        Dim _highlightBorder As Color

        _highlightBorder = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, Nothing, 40, True)

        ControlPaint.DrawBorder(e.Graphics, pnlMediaDetailsBackFill.ClientRectangle, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid, _highlightBorder, 1, ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' Public entry point that other code can use to open the tag-category view.
    ''' </summary>
    Public Sub toggleTagCategories()
        doToggleDetailsInfo(2)
    End Sub

    '- 2.5 sub
    Private Sub tmrTMDb_Tick(sender As Object, e As EventArgs) Handles tmrTMDb.Tick
        ' While a document is loaded, each tick parses its address. Once the browser has no
        ' document the timer turns itself off and stays off until HelperMenuClick enables it
        ' again.
        If Not IsNothing(wbTMDb.Document) Then
            doParseTMDbURL()
        Else
            tmrTMDb.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moving any of these splitters changes the space available to the thumbnail, so resizeMyImage
    ''' rescales it.
    ''' </summary>
    Private Sub splitThumbAndInfo_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitThumbAndInfo.SplitterMoved
        '- 2.4 sub
        resizeMyImage()
    End Sub

    '- 2.4 sub
    Private Sub SplitThumbAndDescription_SplitterMoved(sender As Object, e As SplitterEventArgs)
        '- 2.4 sub
        resizeMyImage()
    End Sub

    Private Sub splitContainerLeftMediaInfo_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitContainerLeftMediaInfo.SplitterMoved
        resizeMyImage()
    End Sub

    Private Sub splitContainerMainContent_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitContainerMainContent.SplitterMoved
        '- 2.4 sub
        resizeMyImage()
    End Sub

    Private Sub RemoveMediaArtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveMediaArtToolStripMenuItem.Click
        Call doRemoveMediaArt(False)
    End Sub

    Private Sub RemoveAllMediaArtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveAllMediaArtToolStripMenuItem.Click
        Call doRemoveMediaArt(True)
    End Sub

    ''' <summary>
    ''' With _all False, only the first selected panel found is deleted, because the loop exits
    ''' after it. With _all True, the user must confirm, and then every art panel is deleted. Each
    ''' deletion removes the database row by ID and its cached file; for example, ID 57 maps to
    ''' LocalAppDataTempFolder\mediaart57.jpg.
    ''' </summary>
    Private Sub doRemoveMediaArt(ByVal _all As Boolean)

        If _all Then
            If frmEZFPMessageBox.showEZFPMsgBox("Remove all media art from this video?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Dim _allcontrols As List(Of Control) = New List(Of Control)()

        ' GetAllControlsRecursive collects the descendants of pnlMediaArt. The exact type
        ' comparison means only EZFPMediaArtPanel instances themselves match, not subclasses.
        For Each ctrl As Control In GetAllControlsRecursive(_allcontrols, pnlMediaArt)
            If ctrl.GetType = GetType(EZFPMediaArtPanel) Then
                If CType(ctrl, EZFPMediaArtPanel).selected Or _all Then
                    ExecSQL("DELETE mediaart WHERE ID = {0}", CType(ctrl, EZFPMediaArtPanel).ID)
                    If System.IO.File.Exists(LocalAppDataTempFolder & "\mediaart" & CType(ctrl, EZFPMediaArtPanel).ID & ".jpg") Then
                        System.IO.File.Delete(LocalAppDataTempFolder & "\mediaart" & CType(ctrl, EZFPMediaArtPanel).ID & ".jpg")
                    End If
                    If Not _all Then Exit For
                End If
            End If
        Next
        ' Positions are renumbered and the page is rebuilt from the database, so the panels match
        ' the remaining rows. This also runs when nothing was selected.
        Call doReorderMediaArt(currentContentID, -1, -1)
        Call doInitMediaArtPage(currentContentID, False)
    End Sub

    ''' <summary>
    ''' The drop-down part opens the two-item remove menu, sized to the button's width and two item
    ''' heights plus 5 pixels. A plain click removes only the selected art.
    ''' </summary>
    Private Sub cbArtRemove_Click(sender As Object, e As EventArgs) Handles cbArtRemove.Click
        If cbArtRemove.isDropDownClick Then
            Dim p As Point = cbArtRemove.PointToScreen(New Point(0, 0))

            popupRemoveMediaArt.Width = cbArtRemove.Width
            popupRemoveMediaArt.Height = (RemoveAllMediaArtToolStripMenuItem.Height * 2) + 5

            popupRemoveMediaArt.Show(p.X, p.Y + cbArtRemove.Height)
        Else
            Call doRemoveMediaArt(False)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and touches no controls. It reads the rows for the content ID and
    ''' current media type flagged 'M', highest position first, and passes each row to
    ''' ProgressChanged. The result is the number of rows read.
    ''' </summary>
    Private Sub bgwMediaArt_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwMediaArt.DoWork
        Dim _index As Integer = 0

        Try
            Dim _contentID As Integer = e.Argument

            ' A negative content ID skips the query, so the result is 0 and completion shows the
            ' "none" label.
            If _contentID > -1 Then
                Using _Connection As New SqlCeConnection
                    ' The raw SQL CE connection reuses the store connection string of the Entity
                    ' Framework context, so it reads the same database file.
                    _Connection.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString

                    Dim _SQLstatement As String = "SELECT * FROM mediaart WHERE remoteid = @id AND mediatype = @mediatype AND flag = 'M' order by position desc"

                    Using _Command As New SqlCeCommand(_SQLstatement, _Connection)
                        _Command.Parameters.Add("@id", SqlDbType.Int, 4).Value = _contentID
                        _Command.Parameters.Add("@mediatype", SqlDbType.TinyInt, 1).Value = getMediaTypeForMediaArt()

                        _Connection.Open()

                        Using _SqlDataReader As SqlCeDataReader = _Command.ExecuteResultSet(ResultSetOptions.Scrollable)
                            While _SqlDataReader.Read
                                _index += 1

                                ' DBNull text columns become "", a DBNull img becomes Nothing, and
                                ' a missing flag defaults to "M". The required ID, remoteid,
                                ' position and imagetype columns are cast directly.
                                Dim _mediaArt = New EZFPMediaArtData( _
                                                CType(_SqlDataReader.Item("ID"), Integer), _
                                                CInt(_SqlDataReader.Item("remoteid")), _
                                                CType(_SqlDataReader.Item("position"), Integer), _
                                                CType(_SqlDataReader.Item("imagetype"), Integer), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("description")), "", _SqlDataReader.Item("description"))), _
                                                CType(If(IsDBNull(_SqlDataReader.Item("img")), Nothing, _SqlDataReader.Item("img")), Byte()), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("category")), "", _SqlDataReader.Item("category"))), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("tag")), "", _SqlDataReader.Item("tag"))), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("name1")), "", _SqlDataReader.Item("name1"))), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("name2")), "", _SqlDataReader.Item("name2"))), _
                                                CStr(If(IsDBNull(_SqlDataReader.Item("flag")), "M", _SqlDataReader.Item("flag"))) _
                                                )

                                ' The percentage is a fixed 1; only the UserState object carries
                                ' data to the UI thread.
                                bgwMediaArt.ReportProgress(1, _mediaArt)

                                ' Cancellation is checked after each report, so no further rows
                                ' are read once CancelAsync has been observed.
                                If bgwMediaArt.CancellationPending = True Then
                                    Exit While
                                End If
                            End While
                        End Using

                    End Using
                    _Connection.Close()
                End Using
            End If
        Catch ex As Exception
        End Try

        ' Any exception ends the read early, and the count reached so far is still returned.
        e.Result = _index

    End Sub

    ''' <summary>
    ''' Builds one 200-pixel-high panel per row on the UI thread, unless a cancellation is pending.
    ''' </summary>
    Private Sub bgwMediaArt_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwMediaArt.ProgressChanged
        Dim _mediaArt = CType(e.UserState, EZFPMediaArtData)

        '- This runs on the UI thread.
        Try
            If bgwMediaArt.CancellationPending = False Then
                Dim _FoundImage As Boolean = True

                Dim mm As New EZFPMediaArtPanel
                mm.Height = 200
                mm.ID = _mediaArt.ID
                mm.remoteID = _mediaArt.Remoteid
                mm.position = _mediaArt.Position
                mm.setData(_mediaArt.Imagetype, _mediaArt.Description)
                mm.hasImage = False

                Try
                    Dim filename As String

                    ' Image source priority: first the stored image bytes, then the tag image file
                    ' for the row's category and tag. A row with neither gets no panel at all.
                    If Not IsNothing(_mediaArt.Img) Then
                        Using _MemoryStream As New System.IO.MemoryStream(_mediaArt.Img)
                            Using _decodedImage As Image = Image.FromStream(_MemoryStream)
                                ' Image.FromStream needs its stream for the image's lifetime, so a
                                ' clone is kept, which lets both the decoded image and the stream
                                ' be disposed.
                                mm.pbMediaArt.Image = _decodedImage.Clone
                            End Using
                            mm.hasImage = True
                        End Using
                    ElseIf _mediaArt.Category.Length > 0 And _mediaArt.Tag.Length > 0 Then
                        '- return valid tagimage name with extension if found tag image is found
                        '- return empty if no tag image was found
                        filename = getTagImageFilename(_mediaArt.Category, _mediaArt.Tag)

                        If filename.Length > 0 Then
                            filename = LocalAppTagImageFolder & "\" & _mediaArt.Category & "\" & filename
                            picboximagefromstream(filename, mm.pbMediaArt.Image)
                            mm.pbMediaArt.Tag = filename
                            mm.hasImage = True
                        Else
                            _FoundImage = False
                        End If
                    Else
                        _FoundImage = False
                    End If

                Catch ex As Exception
                End Try

                ' If the lookup threw before choosing a source, _FoundImage is still True and
                ' hasImage is False, so the panel is shown with the placeholder thumbnail.
                If _FoundImage Then
                    If mm.hasImage = False Then
                        picboximagefromstream(EZFP_THUMBNAIL_NONE_LOCAL, mm.pbMediaArt.Image)
                    End If

                    AddHandler mm.MediaArtCommand, AddressOf MediaArtCommand

                    ' Panels are only added here; docking is applied in RunWorkerCompleted once
                    ' every row has arrived.
                    pnlMediaArt.Controls.Add(mm)
                End If
            End If
        Catch ex As Exception
        End Try

        ' The row data is disposed in every case, including skipped rows and pending cancellation.
        Call _mediaArt.disposeMe()
    End Sub

    ''' <summary>
    ''' e.Result counts rows read, not panels added. So the "none" label appears only when no rows
    ''' came back, even if every row was skipped for lack of an image.
    ''' </summary>
    Private Sub bgwMediaArt_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMediaArt.RunWorkerCompleted
        Dim _element As Integer = CType(e.Result, Integer)

        If _element = 0 Then
            lblMediaArtNone.Visible = True
        Else
            lblMediaArtNone.Visible = False

            If bgwMediaArt.CancellationPending = False Then
                Dim _allcontrols As List(Of Control) = New List(Of Control)()

                For Each ctrl As Control In GetAllControlsRecursive(_allcontrols, pnlMediaArt)
                    If ctrl.GetType = GetType(EZFPMediaArtPanel) Then
                        ' Docking is deferred until all panels exist and is skipped when the run
                        ' was cancelled.
                        ctrl.Dock = DockStyle.Top
                    End If
                Next
            End If
        End If

        ' The art panel is made visible in every outcome, including the empty case.
        pnlMediaArt.Visible = True
    End Sub

    Private Sub cbTMDbBack_Click(sender As Object, e As EventArgs) Handles cbTMDbBack.Click
        ' The guard skips history navigation while the browser has no document loaded.
        If Not IsNothing(wbTMDb.Document) Then
            If wbTMDb.CanGoBack() Then
                wbTMDb.GoBack()
            End If
        End If
    End Sub

    Private Sub cbTMDbForward_Click(sender As Object, e As EventArgs) Handles cbTMDbForward.Click
        If Not IsNothing(wbTMDb.Document) Then
            If wbTMDb.CanGoForward() Then
                wbTMDb.GoForward()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each listed punctuation character is replaced by replacewith. Double spaces are then
    ''' collapsed in a single pass and the ends trimmed. Example with " ": "Alien: Resurrection
    ''' (1997)" becomes "Alien  Resurrection  1997 ", then "Alien Resurrection 1997 ", then "Alien
    ''' Resurrection 1997". Because the collapse is a single pass, a run of three spaces still
    ''' leaves two.
    ''' </summary>
    Private Function parseInvalidFilenameAndTitleChars(ByVal _instring As String, Optional replacewith As String = "") As String
        Dim _result As String = _instring

        For Each d As String In Split(":" & UDELIM & ";" & UDELIM & "/" & UDELIM & "\" & UDELIM & "(" & UDELIM & ")" & UDELIM & "[" & UDELIM & "]" & UDELIM & "[" &
                                      UDELIM & "{" & UDELIM & "}" & UDELIM & "!" & UDELIM & "?" & UDELIM & "." & UDELIM & "," & UDELIM & "-" & UDELIM & "+" & UDELIM & "=", UDELIM)
            _result = _result.Replace(d, replacewith)
        Next

        '- Replace double spaces with single spaces, especially important for api web search results
        _result = _result.Replace("  ", " ")

        '- Trim ends
        _result = _result.Trim

        Return _result
    End Function

    ''' <summary>
    ''' A real title wins and has its punctuation turned into spaces. A blank title or the
    ''' placeholder text falls back to the file name without its extension, with punctuation simply
    ''' removed and the text cut to its first four space-separated words. For example, "my home
    ''' movie part two.mp4" gives "my home movie part".
    ''' </summary>
    Public Function parseVideoSearchString(ByVal _title As String, ByVal _infilename As String) As String
        Dim _result As String = ""
        Dim _replaceTitle As Boolean = False

        If _title.Trim.Length > 0 Then
            '- Create a copy of ready to search name (no type extension and .
            ' characters of current title text box
            Select Case _title
                ' The untrimmed title is compared with the placeholder text exactly, including
                ' case.
                Case "type custom title here"
                    _replaceTitle = True
                Case Else
                    _result = _title.Trim

                    _result = parseInvalidFilenameAndTitleChars(_result, " ")
            End Select
        Else
            _replaceTitle = True
        End If

        If _replaceTitle Then
            Try
                '- Create a copy of ready to search name (no type extension and .
                ' characters of current title text box
                Dim _str As String = System.IO.Path.GetFileNameWithoutExtension(_infilename) & ""

                If _str.Length > 0 Then
                    _str = parseInvalidFilenameAndTitleChars(_str)

                    If _str.Contains(" ") Then
                        Dim _array() As String = Split(_str, " ")
                        Dim _index As Integer = 0

                        _str = ""
                        For Each d As String In _array
                            If _index > 0 Then
                                _str = _str & " "
                            End If
                            _str = _str & d

                            _index += 1

                            ' Stops after the fourth word has been appended.
                            If _index = 4 Then
                                Exit For
                            End If
                        Next
                    End If

                    ' When the file name yields nothing, _result stays "" and callers receive an
                    ' empty search.
                    _result = _str
                End If

            Catch ex As Exception
            End Try
        End If

        Return _result
    End Function

    Private Function getWebsiteSearchText() As String
        ' currentContentInfo serves as the file name for the fallback search text.
        Return parseVideoSearchString(txtTitle.Text, currentContentInfo)
    End Function

    '- 2.4 sub
    Public Sub getTMDbSearchResultsByTitle()

        ' The Static value survives between calls, and its initial "X" makes the first real text
        ' count as new. The worker starts only when the text changed and the worker is idle. If it
        ' is busy, the text is still recorded, so a later call with the same text will not search.
        Static _prevState As String = "X"
        Dim _newState As Boolean = False

        If mediaType = mediaTypes.movies Then
            '- Check if tmdb button is currently selected
            If lblShowTMDB.IsChecked Then
                If frmMain.isValidVideoItem() Then
                    Dim _str As String = getWebsiteSearchText()

                    If Not _prevState.Equals(_str) Then
                        _prevState = _str
                        _newState = True
                    End If

                    '- Restore browser
                    Call navDefaultCustomWebsite(TMDB_BASE_URL)

                    If _newState Then
                        If Not bgwTMDbSearch.IsBusy Then
                            bgwTMDbSearch.RunWorkerAsync(_str)
                        End If
                    End If
                Else
                    '- Restore browser
                    Call navDefaultCustomWebsite(TMDB_BASE_URL)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Static dictionary remembers, per query text, whether getTMDBVideoResultList found
    ''' anything, so a repeated query makes no further lookup. The result is the query when results
    ''' exist and "" otherwise.
    ''' </summary>
    Private Sub bgwTMDbSearch_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwTMDbSearch.DoWork
        Dim _str As String = "" & e.Argument
        Dim _tmdbResult As String = ""
        Static _searchQueries As New Dictionary(Of String, Boolean)

        If _str.Trim.Length > 0 Then
            '- Return the asynchronous web search results and set the "Result" (passed back to the RunWorkerCompleted sub)
            If _searchQueries.ContainsKey(_str) Then
                If _searchQueries.Item(_str) Then
                    _tmdbResult = _str
                End If
            Else
                If getTMDBVideoResultList(_str).Count > 0 Then
                    _tmdbResult = _str

                    If Not _searchQueries.ContainsKey(_str) Then
                        Call _searchQueries.Add(_str, True)
                    End If
                Else
                    If Not _searchQueries.ContainsKey(_str) Then
                        Call _searchQueries.Add(_str, False)
                    End If
                End If
            End If
        End If

        e.Result = _tmdbResult

    End Sub

    Private Sub bgwTMDbSearch_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwTMDbSearch.RunWorkerCompleted
        Dim _result As String = CType(e.Result, String)

        If _result.Trim.Length > 0 Then
            ' For example, "Alien Resurrection 1997" becomes
            ' search?query=Alien%20Resurrection%201997, because EscapeDataString encodes spaces as
            ' %20.
            wbTMDb.Navigate(TMDB_BASE_URL & "search?query=" & System.Uri.EscapeDataString(_result))
        Else
            Call navDefaultCustomWebsite(TMDB_BASE_URL)
        End If
    End Sub

    ''' <summary>
    ''' Navigates only when no page is loaded or the current address does not contain url. Since
    ''' this is a substring test, any page under the base address, such as a search page, counts as
    ''' already there and is left in place.
    ''' </summary>
    Private Sub navDefaultCustomWebsite(ByVal url As String)
        If IsNothing(wbTMDb.Document) Then
            wbTMDb.Navigate(url)
        Else
            If Not wbTMDb.Document.Url.AbsoluteUri.ToString.Contains(url) Then
                wbTMDb.Navigate(url)
            End If
        End If
    End Sub

    '- 2.4 sub
    Public Function downloadPerformerInformation(ByVal tagcategory As String, ByVal _search As String, ByRef bio As String, ByRef img As String, Optional ByVal isAutoDownload As Boolean = False) As Boolean
        ' Returns True whenever doPromptDownloadVideoInfo agrees, whether or not the lookup finds
        ' anything. An interactive call disables the form and shows a status line; an automatic
        ' call stays silent.
        Dim performerDownloadResult As Boolean = False


        If doPromptDownloadVideoInfo(_search) Then
            performerDownloadResult = True

            If isAutoDownload = False Then
                Me.Enabled = False

                frmMain.displayStatus("Downloading cast info...", False, -1, False)
            End If

            g_bypassStatusUpdate = True
            Try

                ' Everything from the first "(" and the first "[" is dropped, then trimmed: "Actor
                ' Name (2) [x]" becomes "Actor Name".
                If _search.Contains("(") Then
                    _search = _search.Substring(0, _search.IndexOf("("))
                End If
                If _search.Contains("[") Then
                    _search = _search.Substring(0, _search.IndexOf("["))
                End If
                _search = _search.Trim
                If _search.Length > 0 Then

                    initWebsiteSelectors(False)

                    ' Adult tag categories go to getIAFDActorInfo when the site selectors allow
                    ' it; everything else goes to getTMDBActorInfo. bio and img are filled ByRef
                    ' by those calls.
                    If g_downloadVideoSelectors.allowIAFD AndAlso isAdultTagCategory(tagcategory) Then
                        Call getIAFDActorInfo(tagcategory, _search, bio, img, False, isAutoDownload)
                    Else
                        Call getTMDBActorInfo(tagcategory, _search, bio, img, isAutoDownload)
                    End If

                End If

            Catch ex As Exception

            End Try
            ' The flag is cleared after the Try block, whose Catch swallows errors, so a failed
            ' lookup does not leave status updates bypassed.
            g_bypassStatusUpdate = False
            If isAutoDownload = False Then
                Me.Enabled = True
                frmMain.displayStatus("", False, -1, False)
            End If
        End If

        Return performerDownloadResult

    End Function

    ''' <summary>
    ''' Returns False when the tag has no stored image, or when the user agrees to replace it.
    ''' Returns True when the download failed, when the images are identical, or when the user
    ''' declines. localimage is set to the temp download path only when a stored image exists.
    ''' </summary>
    Private Function doesTagHaveImage(ByVal _tag As String, ByVal _tagcategory As String, ByVal newimage As String, ByRef localimage As String, Optional ByVal isAutoDownload As Boolean = False) As Boolean
        '- Return true as soon as we pass an upgrade option

        Dim _doesTagHaveImage As Boolean = False

        Dim _existing_img = getTagImageFilename(_tagcategory, _tag)

        If _existing_img.Trim.Length > 0 Then
            Dim _result As Boolean = False

            localimage = LocalAppDataTempFolder & "\" & _existing_img
            _existing_img = LocalAppTagImageFolder & "\" & _tagcategory & "\" & _existing_img

            ' Any earlier temp file is deleted first, so File.Exists below reflects only this
            ' download.
            KillFiles(localimage, False)
            downloadfile(newimage, localimage, "", "", "", False, False, "", False, False, False, False, "", False)


            If System.IO.File.Exists(localimage) Then
                newimage = localimage

                If areImagesTheSame(newimage, _existing_img) Then
                    _result = True
                End If
            Else
                ' Nothing was downloaded, so the current image is kept.
                _result = True
            End If

            If _result Then
                _doesTagHaveImage = True
            Else

                ' The file sizes are formatted by convertNumbertoData. The dimensions stay 0 x 0
                ' if getPictureDimensions throws.
                Dim _existing_size As String = convertNumbertoData(FileIO.FileSystem.GetFileInfo(_existing_img).Length)
                Dim _new_size As String = convertNumbertoData(FileIO.FileSystem.GetFileInfo(newimage).Length)
                Dim old_w As Integer = 0
                Dim old_h As Integer = 0

                Dim new_w As Integer = 0
                Dim new_h As Integer = 0

                Dim _old_specs As String
                Dim _new_specs As String
                Dim _msg As String

                Dim _tableStyle As String = "border:0; width:100%;"
                Dim _imgStyle As String = "height:150px; width:auto;"
                Dim _labelStyle1 As String = "font-size:12px;font-weight:600;display:block;margin-top:10px;"
                Dim _labelStyle2 As String = "font-size:12px;font-weight:400;display:block;margin-top:5px;"

                Try
                    getPictureDimensions(_existing_img, old_w, old_h, Nothing)
                    getPictureDimensions(newimage, new_w, new_h, Nothing)
                Catch ex As Exception

                End Try

                _old_specs = _existing_size & "<br>" & old_w & " x " & old_h
                _new_specs = _new_size & "<br>" & new_w & " x " & new_h

                ' The dialog body is HTML showing the current and new images side by side from
                ' local paths. Here newimage is always the temp path, so the comparison table is
                ' always included.
                _msg = "New image found for <b>" & _tag & "</b>, would you like to replace the current image?" &
                       If(newimage.Length > 0, "<br><br>" &
                                "<table style=""" & _tableStyle & """><tr>" &
                                "<td>" &
                                "<img style=""" & _imgStyle & """ src=""" & _existing_img & """>" &
                                "<div style=""" & _labelStyle1 & """>Current image</div>" &
                                "<div style=""" & _labelStyle2 & """>" & _old_specs & "</div>" &
                                "</td><td>" &
                                "<img style=""" & _imgStyle & """ src=""" & newimage & """>" &
                                "<div style=""" & _labelStyle1 & """>New image</div>" &
                                "<div style=""" & _labelStyle2 & """>" & _new_specs & "</div>" &
                            "</td></tr></table>",
                           "")

                ' Yes means replace, so the method reports that the tag has no image to keep; No
                ' keeps the current image.
                If frmEZFPMessageBox.showEZFPMsgBox(_msg, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    _doesTagHaveImage = False
                Else
                    _doesTagHaveImage = True
                End If

            End If
        End If

        Return _doesTagHaveImage

    End Function

End Class
