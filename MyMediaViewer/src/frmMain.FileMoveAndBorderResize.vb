' Moves the selected videos to a folder the user picks and runs the custom border logic that drags
' and resizes this borderless form. The move path fills the process-files dialog from
' g_videoSelectedParams, resolves a category by matching the target folder against stored paths,
' then hands the files to bgwFileMove through initFileMoveProcess. Each border panel's MouseDown
' calls captureFormStats to record the cursor's offset from the form edges. While mouseEvent is 0,
' MouseMove chooses a hover state from the cursor position, stores it in mouseEvent on the first
' left-button move, and passes it on to a resize or window drag. MouseUp sets mouseEvent back to 0
' through doMouseUpEvent.
Imports System.Data.SqlServerCe

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' Target form location during a top-border drag: the screen cursor position minus the grab
    ''' offset in xpos1/ypos1.
    ''' </summary>
    Public newpoint As Point

    ''' <summary>
    ''' Cursor offset from the form's top-left at mouse-down, set by captureFormStats. For a form at
    ''' (100,50) clicked at (130,60) the offset is (30,10), so moving the cursor to (230,160) places
    ''' the form at (200,150) and keeps the grabbed point under the cursor.
    ''' </summary>
    Public xpos1, ypos1 As Integer

    ''' <summary>
    ''' Form's right and top edges, recorded when the top border is pressed.
    ''' </summary>
    Public meTopRight As Point

    ''' <summary>
    ''' Right and bottom edges of the form, recorded by captureFormStats at mouse-down.
    ''' </summary>
    Public meRight, meBottom As Integer

    ''' <summary>
    ''' Absolute distances from the cursor to each form edge at mouse-down, recorded by
    ''' captureFormStats.
    ''' </summary>
    Public meLeftPad, meRightPad, meTopPad, meBottomPad As Integer

    Public Sub doClickMovieThumbnail(ByVal opt As Integer, ByVal idx As Integer)
        Dim id As String = videogrid_getRowDataByIndex(idx, "id")
        Dim mname As String = videogrid_getRowDataByIndex(idx, "fullmoviename")


        ' Holding the user command key only selects row idx (mode 2) and does not play it.
        If isUserCommandKeyPressed() Then
            doSelectMovie(idx, 2)
        Else
            ' The flag is set just for the Playit call and cleared right after it, so code reading
            ' it sees True only while playback is being started.
            bBypassListSelectionEvent = True
            Playit(id, mname, False, False, False, False, False, -1, -1, False)
            bBypassListSelectionEvent = False
        End If
    End Sub

    Private Sub MoveVideoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveVideoToolStripMenuItem.Click

        ' When doCheckFolderLocks reports true, the media process form opens and no move takes
        ' place.
        If doCheckFolderLocks Then
            doEnableMediaProcessForm()
            Return
        End If
        ' Rebuilds the dialog list from scratch with each selected video. Path and filename are
        ' joined directly, so fullpath must already end with a separator.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        For i As Integer = 0 To (g_videoSelectedParams.Count - 1)
            Dim g_params As videoSelectedParams
            g_params = g_videoSelectedParams.Item(g_videoSelectedParams.Keys(i))
            frmEZFPProcessFiles.doAddFileToList(g_params.fullpath & g_params.filename, 0, "")
        Next
        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then
            ' Mode 4 of the dialog. The prompt uses singular wording for one file and the {#}
            ' placeholder text for more. Only a Yes result goes on to the move.
            frmEZFPProcessFiles.initMe(4, "Select a folder below to move " & IIf(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this video to", "these {#} videos to"), "Move videos", "", True, "")
            If frmEZFPProcessFiles.ShowDialog(Me) = DialogResult.Yes Then
                showCursor(1)
                Dim moveDirectory As String = frmEZFPProcessFiles.txtFolder.Text
                Dim category As String = ""
                Dim categoryId As Integer = -1
                Try
                    ' Adds a trailing slash so the destination compares against stored paths in
                    ' the same form as in the LIKE prefix test below.
                    moveDirectory = addSlash(moveDirectory)
                    doAddVideoFolderIfItDoesntExist(moveDirectory, True, -1)
                    Using db_connx As New SqlCeConnection
                        ' Uses the store connection string behind the Entity Framework context, so
                        ' this raw SqlCe query reads the same database as db.
                        db_connx.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                        ' Finds every stored path whose text is a prefix of the destination. For
                        ' example, both "D:\Movies\" and "D:\Movies\Action\" match
                        ' "D:\Movies\Action\New\".
                        Using db_comm As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND @newpath LIKE path + '%'", db_connx)
                            ' mtype 0 is the same media type passed to initFileMoveProcess below.
                            db_comm.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                            db_comm.Parameters.Add("@newpath", SqlDbType.NVarChar, 300).Value = moveDirectory
                            db_connx.Open()
                            Using db_Reader As SqlCeDataReader = db_comm.ExecuteResultSet(ResultSetOptions.Scrollable)
                                If db_Reader.HasRows Then
                                    ' Each matching row overwrites categoryId and category, so the
                                    ' row read last decides the category.
                                    While db_Reader.Read()
                                        categoryId = db_Reader.Item("categoryid")
                                        category = getCategoryNameById(categoryId)
                                    End While
                                End If
                                db_Reader.Close()
                            End Using
                        End Using
                        db_connx.Close()
                    End Using
                    ' No matching path leaves categoryId at -1. The move then falls back to the
                    ' uncategorized tag, whose id is looked up by name.
                    If categoryId = -1 Then
                        category = EZFP_UNCATEGORIZED_TAGS
                        categoryId = getCategoryIdByName(category, 0)
                    End If
                    initFileMoveProcess(category, categoryId, 0, moveDirectory, ezfpFileOperations.move, False)

                Catch ex11 As Exception
                    ' Any exception from registering the folder, the query or starting the worker
                    ' is shown in a critical message box. The move itself runs asynchronously and
                    ' is not covered by this Try.
                    frmEZFPMessageBox.showEZFPMsgBox(ex11.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one FileMoveObject holding every row of lvwProcessFiles plus the rename-if-exists
    ''' choice, then starts bgwFileMove with it. Sub-items 3, 1 and 2 of each row supply ID, folder
    ''' and filename.
    ''' </summary>
    Private Sub initFileMoveProcess(ByVal category As String, ByVal categoryid As Integer, ByVal mtype As Integer, ByVal moveDirectory As String, ByVal operation As ezfpFileOperations, Optional noReload As Boolean = False)
        Dim bgWorker As FileMoveObject = New FileMoveObject(category, categoryid, mtype, frmEZFPProcessFiles.chkMoveRenameIfExists.Checked, moveDirectory, operation)
        bgWorker.noReload = noReload
        For Each item As Object In frmEZFPProcessFiles.lvwProcessFiles.Items
            Dim media_file As FileMoveObject.mediaObject = New FileMoveObject.mediaObject
            media_file.ID = item.SubItems(3).text
            media_file.fullpath = item.SubItems(1).text
            media_file.filename = item.SubItems(2).text
            ' For videos, when a queued file is the one named by EZFPGlobalMovieName,
            ' KillVidProcess is called before the worker starts on it.
            If mtype = 0 Then
                If Not IsNothing(EZFPGlobalMovieName) Then
                    If EZFPGlobalMovieName = media_file.fullpath & media_file.filename Then KillVidProcess(False)
                End If

            End If
            bgWorker.mediaCollection.Add(media_file)
        Next
        ' BackgroundWorker.RunWorkerAsync throws if the worker is still busy, so this pumps
        ' messages until any earlier run finishes.
        If bgwFileMove.IsBusy Then
            While bgwFileMove.IsBusy
                DoEvents(False)
            End While
        End If
        ' The form is disabled from here on; nothing in this method turns it back on.
        Me.Enabled = False
        Me.bgwFileMove.RunWorkerAsync(bgWorker)
    End Sub

#Region "Form Events"

#Region "form docked"

    Private Sub lblDockedMovieName_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDockedMovieName.MouseEnter
        ' Marks the pointer as being over the docked title label.
        bMouseTopDockedBorder = True
    End Sub

    Private Sub lblDockedMovieName_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDockedMovieName.MouseLeave
        bMouseTopDockedBorder = False
        ' Clears the hover state on leave and repaints only if a button was highlighted.
        If meDockedControlHover <> 0 Then
            meDockedControlHover = 0
            lblDockedMovieName.Refresh()
        End If
    End Sub

    Private Sub lblDockedMovieName_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDockedMovieName.MouseMove
        handleDockedFormControlPosition(e.X, e.Y)
    End Sub

    Private Sub lblDockedMovieName_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDockedMovieName.MouseUp
        ' Only releases inside the top band, EZFPCONTROL_WIDTH + 6 pixels high, do anything. The
        ' rightmost button zone closes the embedded player. Anywhere else in the band clears the
        ' grid selection and reselects the playing movie's row if g_videoGridRowsByName holds it.
        If e.Y <= EZFPCONTROL_WIDTH + 6 Then
            Dim xPos As Integer = (lblDockedMovieName.Width - EZFPCONTROL_WIDTH - 16 - 2)
            If e.X >= xPos Then
                meDockedControlHover = 0
                lblDockedMovieName.Refresh()
                frmEmbeddedWMP.Close()
            Else
                videogrid_doClearSelectedRows()

                If g_videoGridRowsByName.ContainsKey(EZFPGlobalMovieName) Then
                    Dim idx As Integer = g_videoGridRowsByName.Item(EZFPGlobalMovieName)
                    highlightVideoOnPage(idx, CInt(currentMovieID))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' videoPageView 3 selects the grid row. Views 1 and 2 select the movie and highlight its cell
    ''' by id. Any other view does nothing.
    ''' </summary>
    Public Sub highlightVideoOnPage(ByVal idx As Integer, ByVal id As Integer)
        Select Case videoPageView
            Case 3
                videogrid_doSelectRowByIndex(idx, True, False)
            Case 1, 2
                doSelectMovie(idx, 2)
                highlightCell(id, True, True, False)
        End Select
    End Sub

    ''' <summary>
    ''' Sets meDockedControlHover from the cursor: 1 in the rightmost zone, 4 in the zone to its
    ''' left, 0 elsewhere in the top band. For a label ending at x=400 with EZFPCONTROL_WIDTH 20,
    ''' zone 1 starts at 362 and zone 4 at 324. Below the band the state is left as it is. The label
    ''' repaints only when the state changes, and entering a button zone clears the tooltip.
    ''' </summary>
    Private Sub handleDockedFormControlPosition(ByVal x As Long, ByVal y As Long)
        If y <= lblDockedMovieName.Top + EZFPCONTROL_WIDTH + 4 Then
            Dim xPos As Integer = (lblDockedMovieName.Right - EZFPCONTROL_WIDTH - 16 - 2)
            If x >= xPos Then
                If meDockedControlHover <> 1 Then
                    ToolTip1.SetToolTip(lblDockedMovieName, "")
                    meDockedControlHover = 1
                    lblDockedMovieName.Refresh()
                End If
            Else
                xPos = xPos - 16 - EZFPCONTROL_WIDTH - 2
                If x >= xPos Then
                    If meDockedControlHover <> 4 Then
                        ToolTip1.SetToolTip(lblDockedMovieName, "")
                        meDockedControlHover = 4
                        lblDockedMovieName.Refresh()
                    End If
                Else
                    If meDockedControlHover <> 0 Then
                        meDockedControlHover = 0
                        lblDockedMovieName.Refresh()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub MovePictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovePictureToolStripMenuItem.Click
        handlePictureContextMenu(SEE_MASK_INVOKEIDLIST)
    End Sub

    Private Sub PredefinedThumbnailConfig(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reads menu text such as "4 x 3": spaces are stripped, it is lowercased and split on "x",
        ' giving rows 4 and cols 3. Note the call then passes cols before rows.
        Dim rows As Integer = Split(LCase(sender.text.ToString.Replace(" ", "")), "x")(0)
        Dim cols As Integer = Split(LCase(sender.text.ToString.Replace(" ", "")), "x")(1)
        remakeVideoThumbnailsFromList(cols, rows)
    End Sub

    Public Sub initVideoThumbMaker(myOwner As Form, Optional rows As Integer = 0, Optional cols As Integer = 0)
        ' Timer1 is paused for the whole thumbnail run and turned back on at the end.
        Timer1.Enabled = False
        frmMakeVidThumbs.initStatusPage()
        If frmMakeVidThumbs.lstThumbQueue.Items.Count > 0 Then
            Me.Enabled = False
            ' Exceptions from showing the form or processing the queue are swallowed so that the
            ' form is always re-enabled afterwards.
            Try
                frmMakeVidThumbs.Show(myOwner)
                processMovieThumbQueue(rows, cols)
            Catch ex2 As Exception
            End Try
            Me.Enabled = True
        End If
        ' Runs even with an empty queue: pumps pending messages and waits 500 ms so the status
        ' page can draw before it closes, then restores the timer and gives focus back to this
        ' form.
        DoEvents(False)
        Sleep(500)
        frmMakeVidThumbs.Close()
        Timer1.Enabled = True
        Me.BringToFront()
        Me.Enabled = True
        Me.Focus()
    End Sub

    Private Sub pnlTopBorder_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTopBorder.DoubleClick
        doBorderLessContainer(False)
    End Sub

    Private Sub pnlTopBorder_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTopBorder.MouseLeave
        doToggleFormMoveEvent(False)

        ' Tag 0 marks the top border as not pressed. Controls are repainted only if a control
        ' button was highlighted.
        pnlTopBorder.Tag = 0
        bMouseTopBorder = False
        If meControlHover <> 0 Then
            meControlHover = 0
            doGlobalFormControls_RepaintTopControls(pnlTopBorder)
        End If
    End Sub

    Private Sub pnlTopBorder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTopBorder.MouseDown
        doToggleFormMoveEvent(True)

        ' The offsets must be captured here before any MouseMove, because the drag in MouseMove
        ' subtracts xpos1/ypos1 from the cursor position.
        captureFormStats()
        meTopRight = New Point(Me.Right, Me.Top)
        pnlTopBorder.Tag = 1
    End Sub

    Private Sub pnlTopBorder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTopBorder.MouseUp

        doToggleFormMoveEvent(False)
        Dim pObj As ezfpWindowSnapParams = doGetWindowSnapObj(Me.Handle)
        ' A snapped window (nonzero snapkey) is handled only by the snap release logic. Otherwise
        ' the release acts on the hovered control button.
        If pObj.snapkey <> 0 Then
            doSnapMouseUpEvent(pObj, Me)
        Else
            pnlTopBorder.Tag = 0
            ' 1 closes the form and returns before the reset below, 2 toggles the borderless
            ' container (as a double-click does), 3 minimizes, and 4 does nothing.
            Select Case meControlHover
                Case 1
                    formControlHover = 0
                    pnlTopBorder.Refresh()
                    Me.Close()
                    Return
                Case 2
                    formControlHover = 0
                    pnlTopBorder.Refresh()
                    doBorderLessContainer(False)
                Case 3
                    formControlHover = 0
                    pnlTopBorder.Refresh()
                    Me.WindowState = FormWindowState.Minimized
                Case 4
            End Select
        End If
        ' Clearing mouseEvent makes the next move choose a resize or drag zone again.
        doMouseUpEvent()
    End Sub

    Private Sub pnlTopBorder_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTopBorder.MouseEnter
        bMouseTopBorder = True
    End Sub

    Private Sub pnlTopBorder_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlTopBorder.MouseMove
        Dim hoverstate As Integer = 0

        doGlobalFormControls_HandleMyFormControlPosition(Me, pnlTopBorder, e)
        ' Without a main container this border only shows the arrow cursor and never resizes or
        ' drags.
        If hasMainContainer = False Then
            If pnlTopBorder.Cursor <> Cursors.Arrow Then pnlTopBorder.Cursor = Cursors.Arrow
        Else
            Dim pnt As Point = Control.MousePosition
            ' Hover codes used by every border panel: 1 left, 2 right, 3 bottom, 4 bottom-left, 5
            ' bottom-right, 6 top, 7 top-left, 8 top-right, 9 move. Zones are measured in screen
            ' coordinates from the form edges using EZFP_BORDER_WIDTH and
            ' EZFP_BORDER_RESIZE_DIAGONAL.
            If meControlHover = 0 Then 'resizing!
                If mouseEvent = 0 Then
                    If Math.Abs(Me.Top - pnt.Y) <= EZFP_BORDER_WIDTH Then
                        If pnt.X - Me.Left < EZFP_BORDER_RESIZE_DIAGONAL Then
                            pnlTopBorder.Cursor = Cursors.SizeNWSE
                            hoverstate = 7
                        ElseIf Me.Right - pnt.X < EZFP_BORDER_RESIZE_DIAGONAL Then
                            pnlTopBorder.Cursor = Cursors.SizeNESW
                            hoverstate = 8
                        Else
                            pnlTopBorder.Cursor = Cursors.SizeNS
                            hoverstate = 6
                        End If
                    ElseIf Math.Abs(Me.Left - pnt.X) <= EZFP_BORDER_WIDTH Then
                        If Math.Abs(Me.Top - pnt.Y) <= EZFP_BORDER_RESIZE_DIAGONAL Then
                            pnlTopBorder.Cursor = Cursors.SizeNWSE
                            hoverstate = 7
                        Else
                            pnlTopBorder.Cursor = Cursors.SizeWE
                            hoverstate = 1
                        End If
                    ElseIf Math.Abs(Me.Right - pnt.X) <= EZFP_BORDER_WIDTH Then
                        If Math.Abs(Me.Top - pnt.Y) <= EZFP_BORDER_RESIZE_DIAGONAL Then
                            pnlTopBorder.Cursor = Cursors.SizeNESW
                            hoverstate = 8
                        Else
                            pnlTopBorder.Cursor = Cursors.SizeWE
                            hoverstate = 2
                        End If
                    Else
                        pnlTopBorder.Cursor = Cursors.Arrow
                        hoverstate = 9
                    End If
                End If
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' The first left-button move stores the hover code. Later moves keep it even
                    ' when the cursor leaves that zone, until doMouseUpEvent clears it.
                    If mouseEvent = 0 Then
                        mouseEvent = hoverstate
                    End If
                    If mouseEvent <> 0 Then
                        Select Case mouseEvent
                            Case 9
                                Dim pObj As ezfpWindowSnapParams = doGetWindowSnapObj(Me.Handle)
                                ' Dragging a snapped window first restores its saved pre-snap
                                ' bounds and stores the cleared snap state, then moves it by the
                                ' grab offset.
                                If pObj.isSnapped Then
                                    pObj.isSnapped = False
                                    Me.Bounds = pObj.snapRect
                                    doSetWindowSnapObj(Me.Handle, pObj)
                                End If

                                newpoint = pnt
                                newpoint.X -= xpos1
                                newpoint.Y -= ypos1
                                Me.Location = newpoint
                                ' The snap check runs after every drag step, with the new location
                                ' already applied.
                                doCheckSnapWindow(Me)
                            Case Else
                                doResizeMe(mouseEvent, e)
                        End Select
                        Return
                    End If
                End If
            Else
                If pnlTopBorder.Cursor <> Cursors.Arrow Then pnlTopBorder.Cursor = Cursors.Arrow
            End If
        End If
    End Sub

    Private Sub pnlRightBorder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRightBorder.MouseDown
        captureFormStats()
    End Sub

    Private Sub pnlRightBorder_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRightBorder.MouseMove
        Dim hoverstate As Integer = 0

        If mouseEvent = 0 Then
            ' Near the bottom corner the right border resizes diagonally (5). Otherwise it resizes
            ' horizontally (2).
            If Me.Bottom - Control.MousePosition.Y < EZFP_BORDER_RESIZE_DIAGONAL Then
                pnlRightBorder.Cursor = Cursors.SizeNWSE
                hoverstate = 5
            Else
                pnlRightBorder.Cursor = Cursors.SizeWE
                hoverstate = 2
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = hoverstate
            End If
            If mouseEvent <> 0 Then
                doResizeMe(mouseEvent, e)
            End If
        End If
    End Sub

    Private Sub pnlLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLeftBorder.MouseDown
        captureFormStats()
    End Sub

    Private Sub pnlLeft_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLeftBorder.MouseMove
        Dim hoverstate As Integer = 0

        If mouseEvent = 0 Then
            ' Near the bottom corner the left border resizes diagonally (4). Otherwise it resizes
            ' horizontally (1).
            If Me.Bottom - Control.MousePosition.Y < EZFP_BORDER_RESIZE_DIAGONAL Then
                pnlLeftBorder.Cursor = Cursors.SizeNESW
                hoverstate = 4
            Else
                pnlLeftBorder.Cursor = Cursors.SizeWE
                hoverstate = 1
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = hoverstate
            End If
            If mouseEvent <> 0 Then
                doResizeMe(mouseEvent, e)
            End If
        End If
    End Sub

    Private Sub pnlBottomBorder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBottomBorder.MouseDown
        captureFormStats()
    End Sub

    Private Sub pnlBottomBorder_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBottomBorder.MouseMove
        Dim hoverstate As Integer = 0

        If mouseEvent = 0 Then
            ' The bottom border gives 4 near the left corner, 5 near the right corner and 3 in
            ' between.
            If Control.MousePosition.X - Me.Left < EZFP_BORDER_RESIZE_DIAGONAL Then
                pnlBottomBorder.Cursor = Cursors.SizeNESW
                hoverstate = 4
            ElseIf Me.Right - Control.MousePosition.X < EZFP_BORDER_RESIZE_DIAGONAL Then
                pnlBottomBorder.Cursor = Cursors.SizeNWSE
                hoverstate = 5
            Else
                pnlBottomBorder.Cursor = Cursors.SizeNS
                hoverstate = 3
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = hoverstate
            End If
            If mouseEvent <> 0 Then
                doResizeMe(mouseEvent, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both Control.MousePosition and the form's bounds are in screen coordinates here, so the pads
    ''' and offsets are plain pixel distances.
    ''' </summary>
    Private Sub captureFormStats()
        meRight = Me.Right
        meBottom = Me.Bottom
        meLeftPad = Math.Abs(Me.Left - Control.MousePosition.X)
        meRightPad = Math.Abs(Me.Right - Control.MousePosition.X)
        meTopPad = Math.Abs(Me.Top - Control.MousePosition.Y)
        meBottomPad = Math.Abs(Me.Bottom - Control.MousePosition.Y)
        xpos1 = Control.MousePosition.X - Me.Location.X
        ypos1 = Control.MousePosition.Y - Me.Location.Y
    End Sub

    Private Sub doResizeMe(ByVal i As Integer, ByVal e As MouseEventArgs)
        ' Resizes only while the left button is held. The shared routine gets all four panels
        ' along with the stored hover code.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            doGlobaleResizeMe(Me, i, e, pnlTopBorder, pnlBottomBorder, pnlLeftBorder, pnlRightBorder)
        End If
    End Sub

    ''  bottom,topborder, leftborder, rightborder events
    Private Sub pnlTopBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTopBorder.Paint
        ' Painting order: gradient background, header status, control box, then the tab underline
        ' and caption on top of them.
        gradientFillControl(pnlTopBorder, e.Graphics, False, g_programColors.cPageHdrBackcolor, 50)
        doDrawHeaderStatus(e.Graphics)
        ''topborder panel
        doGlobalFormControlBox_Paint(Me, pnlTopBorder, meControlHover, mouseEvent, bMouseTopBorder, e.Graphics, Not hasMainContainer)
        Dim lineleft As Integer = 2
        Dim lineheight As Integer = 7
        ' Draws a 7-pixel bar under the active toolbar tab, inset 2 pixels on each side. An
        ' 80-pixel tab gets a 76-pixel bar starting 2 pixels in. Other media types get no bar.
        Select Case mediaType
            Case mediaTypes.movies
                ' Stored colors lack the leading "#", so it is added before
                ' ColorTranslator.FromHtml parses them.
                Using forecolor As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                    e.Graphics.FillRectangle(forecolor, New Rectangle(ToolBarStrip1.Left + tbMovies.Bounds.Left + lineleft, ToolBarStrip1.Top + tbMovies.Bounds.Height, tbMovies.Bounds.Width - (lineleft * 2), lineheight))
                End Using
            Case mediaTypes.pictures
                Using forecolor As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                    e.Graphics.FillRectangle(forecolor, New Rectangle(ToolBarStrip1.Left + tbPictures.Bounds.Left + lineleft, ToolBarStrip1.Top + tbPictures.Bounds.Height, tbPictures.Bounds.Width - (lineleft * 2), lineheight))
                End Using
        End Select
        If bShowHeaderCaption Then
            Using F1 As New Font("Tahoma", getDPIElementValue(18, 7, ""), FontStyle.Bold, GraphicsUnit.Point)
                Using sf As New StringFormat
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far
                    Using B As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor))
                        ' The caption is aligned right and bottom within a box ending 10 pixels
                        ' left of ToolBarStrip2 and 5 pixels above its bottom.
                        e.Graphics.DrawString(g_headerCaptionText, F1, B, New RectangleF(0, 0, ToolBarStrip2.Left - 10, ToolBarStrip2.Bottom - 5), sf)
                    End Using
                End Using
            End Using

        End If
        doPaintBorderPanel(pnlTopBorder, e.Graphics, "", 1, 1, 1, 1, Me, 25, False, False)
    End Sub

    Private Sub pnlRightBorder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRightBorder.MouseUp
        doMouseUpEvent()
    End Sub

    Private Sub pnlRightBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlRightBorder.Paint
        ' Side codes passed to the shared painter: 1 left, 2 right, 3 bottom.
        doGlobalPaintBorderPanel(pnlRightBorder, e.Graphics, Me, 2)
    End Sub

    Private Sub pnlLeftBorder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLeftBorder.MouseUp
        doMouseUpEvent()
    End Sub

    Private Sub pnlLeftBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLeftBorder.Paint
        doGlobalPaintBorderPanel(pnlLeftBorder, e.Graphics, Me, 1)
    End Sub

    Private Sub pnlBottomBorder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBottomBorder.MouseUp
        doMouseUpEvent()
    End Sub

    Private Sub pnlBottomBorder_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomBorder.Paint
        doGlobalPaintBorderPanel(pnlBottomBorder, e.Graphics, Me, 3)
    End Sub

    Private Sub doMouseUpEvent()
        ' Releasing any border panel ends the current resize or drag.
        mouseEvent = 0
    End Sub

#End Region

#Region "desigener"

#End Region
End Class
