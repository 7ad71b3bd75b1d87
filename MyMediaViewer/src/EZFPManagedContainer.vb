''' <summary>
''' Provides a borderless window whose own title and border panels handle moving, resizing, snapping
''' and full-screen toggling, while most FormSnapToggleFullScreen calls are forwarded to frmMain. A
''' mouse-down on any panel records the form's edges and the cursor's offsets (captureFormStats).
''' Mouse-move then picks a mode code from the cursor's distance to the edges, latches it in
''' mouseEvent while the left button is held, and either drags the form (code 9) or passes the code
''' to doGlobaleResizeMe. Mouse-up clears mouseEvent to 0. The title-panel flags go to shared paint
''' and mouse-up helpers, and default Accept/Cancel buttons are attached one timer tick after they
''' are supplied.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class EZFPManagedContainer : Inherits EZFPExtendedForm : Implements FormSnapToggleFullScreen
    ''' <summary>
    ''' Scratch point used by doMyMouseMoveEvent to build the new window location.
    ''' </summary>
    Dim newpoint As Point
    ''' <summary>
    ''' Cursor offset from the form's top-left corner, taken at mouse-down. A drag subtracts it from
    ''' the cursor so the grab point stays under the pointer.
    ''' </summary>
    Public xpos1 As Integer
    Public ypos1 As Integer
    ''' <summary>
    ''' Snapshots of the right and bottom edges, refreshed by captureFormStats at each border
    ''' mouse-down.
    ''' </summary>
    Public meRight As Integer
    Public meBottom As Integer
    ''' <summary>
    ''' Distances from the cursor to each edge at mouse-down. Math.Abs keeps them non-negative.
    ''' </summary>
    Public meLeftPad As Integer
    Public meRightPad As Integer
    Public meTopPad As Integer
    Public meBottomPad As Integer

    ''' <summary>
    ''' Current drag mode. 0 means no drag; 1 left, 2 right, 3 bottom, 4 bottom-left, 5
    ''' bottom-right, 6 top, 7 top-left, 8 top-right (judged by the cursors chosen), 9 move. Once
    ''' latched, it is not re-evaluated until it returns to 0, so the mode can't change mid-drag.
    ''' </summary>
    Public mouseEvent As Integer = 0
    ''' <summary>
    ''' True while the cursor is over the title panel. The paint helper receives it.
    ''' </summary>
    Public bMouseTopBorder As Boolean = False
    ''' <summary>
    ''' Set on double-click. It is handed to the shared mouse-up helper along with the drag state.
    ''' </summary>
    Public bypassMouseUpEvent As Boolean = False
    ''' <summary>
    ''' Non-zero while the cursor is over one of the title-bar controls. In If tests it is read as a
    ''' Boolean, so any non-zero value counts as hovering.
    ''' </summary>
    Public meControlHover As Integer = 0

    ''' <summary>
    ''' Interface entry point. It calls toggleFullScreen with forceFullScreen left False.
    ''' </summary>
    Public Sub doToggleFullScreen() Implements FormSnapToggleFullScreen.doToggleFullScreen
        Me.toggleFullScreen
    End Sub
    ' The library calls of the interface belong to the main window.
    Public Sub initFormProps() Implements FormSnapToggleFullScreen.initFormProps
        frmMain.initFormProps()
    End Sub
    Public Sub saveFormProps() Implements FormSnapToggleFullScreen.saveFormProps
        frmMain.saveFormProps()
    End Sub
    Public Sub doFindVidInaccessible() Implements FormSnapToggleFullScreen.doFindVidInaccessible
        frmMain.doFindVidInaccessible()
    End Sub
    Public Sub toggleDetailsField(ByVal typ As Integer, ByVal field As String) Implements FormSnapToggleFullScreen.toggleDetailsField
        frmMain.toggleDetailsField(typ, field)
    End Sub
    Public Sub toggleGridField(ByVal typ As Integer, ByVal field As String) Implements FormSnapToggleFullScreen.toggleGridField
        frmMain.toggleGridField(typ, field)
    End Sub
    Public Sub doGenerateBackgroundVideoPreview(position As Integer, id As String) Implements FormSnapToggleFullScreen.doGenerateBackgroundVideoPreview
        frmMain.doGenerateBackgroundVideoPreview(position, id)
    End Sub
    Public Sub showSearchOptions(ByVal i As Integer, ByVal ismodal As Boolean) Implements FormSnapToggleFullScreen.showSearchOptions
        frmMain.showSearchOptions(i, ismodal)
    End Sub
    Public Sub doImageFilter(ByVal cmd As Integer) Implements FormSnapToggleFullScreen.doImageFilter
        frmMain.doImageFilter(cmd)
    End Sub
    ''' <summary>
    ''' The optional idx keeps its default of -1 when callers omit it and is passed through
    ''' unchanged, as it is in doGotoVideoPage.
    ''' </summary>
    Public Sub doGotoImagePage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1) Implements FormSnapToggleFullScreen.doGotoImagePage
        frmMain.doGotoImagePage(currentpage, totalpages, cmd, idx)
    End Sub
    Public Sub doGotoVideoPage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1) Implements FormSnapToggleFullScreen.doGotoVideoPage
        frmMain.doGotoVideoPage(currentpage, totalpages, cmd, idx)
    End Sub
    Public Sub doRefreshMediaContent(ByVal typ As Integer) Implements FormSnapToggleFullScreen.doRefreshMediaContent
        frmMain.doRefreshMediaContent(typ)
    End Sub
    Public Sub doMovieNavigate(ByVal cmd As Integer, Optional ByVal navigate As String = "") Implements FormSnapToggleFullScreen.doMovieNavigate
        frmMain.doMovieNavigate(cmd, navigate)
    End Sub
    Public Sub doShowHelp(ByVal tipid As Integer) Implements FormSnapToggleFullScreen.doShowHelp
        frmMain.doShowHelp(tipid)
    End Sub
    Public Sub doHomePictures() Implements FormSnapToggleFullScreen.doHomePictures
        frmMain.doHomePictures()
    End Sub
    Public Sub doShowTagImage(ByVal VideoTags As Integer, ByVal itm As Integer, ByVal tpath As String) Implements FormSnapToggleFullScreen.doShowTagImage
        frmMain.doShowTagImage(VideoTags, itm, tpath)
    End Sub
    Public Sub doHideTagImage() Implements FormSnapToggleFullScreen.doHideTagImage
        frmMain.doHideTagImage()
    End Sub
    Public Sub doNavMediaItemByID(ByVal ID As Integer) Implements FormSnapToggleFullScreen.doNavMediaItemByID
        frmMain.doNavMediaItemByID(ID)
    End Sub
    Public Sub doFolderNodeSubfolders() Implements FormSnapToggleFullScreen.doFolderNodeSubfolders
        frmMain.doFolderNodeSubfolders()
    End Sub
    Public Sub picturegrid_doUpdateData(ByVal id As Integer, ByVal columnName As String, ByVal columnValue As String, Optional ByVal bypassWebUpdate As Boolean = False) Implements FormSnapToggleFullScreen.picturegrid_doUpdateData
        frmMain.picturegrid_doUpdateData(id, columnName, columnValue, bypassWebUpdate)
    End Sub
    Public Sub picturegrid_doToggleRowSelection(idx As Integer, selected As Boolean, Optional ByVal toggleit As Boolean = False, Optional ByVal scrollintoview As Boolean = True) Implements FormSnapToggleFullScreen.picturegrid_doToggleRowSelection
        frmMain.picturegrid_doToggleRowSelection(idx, selected, toggleit, scrollintoview)
    End Sub
    Public Function picturegrid_doGetTitle(pfullpath As String, pfilename As String, pid As String, idx As Integer, Optional forceget As Boolean = False, Optional rawonly As Boolean = False, Optional bypassUIUpdate As Boolean = False) As String Implements FormSnapToggleFullScreen.picturegrid_doGetTitle
        Return frmMain.picturegrid_doGetTitle(pfullpath, pfilename, pid, idx, forceget, rawonly, bypassUIUpdate)
    End Function
    Public Function picturegrid_doGetTagInfo(pfullpath As String, pfilename As String, pid As String, idx As Integer, typ As Integer, Optional highlightpicture As Boolean = False, Optional bypassRecordUpdate As Boolean = False) As String Implements FormSnapToggleFullScreen.picturegrid_doGetTagInfo
        Return frmMain.picturegrid_doGetTagInfo(pfullpath, pfilename, pid, idx, typ, highlightpicture, bypassRecordUpdate)
    End Function
    Public Sub doLogFolderEvent(e As String) Implements FormSnapToggleFullScreen.doLogFolderEvent
        frmMain.doLogFolderEvent(e)
    End Sub
    Public Sub doToggleTagPageBackground(mtype As Integer) Implements FormSnapToggleFullScreen.doToggleTagPageBackground
        frmMain.doToggleTagPageBackground(mtype)
    End Sub

    ''' <summary>
    ''' WinForms raises DoubleClick before the second click's MouseUp. Setting the flag here lets
    ''' that following mouse-up be handled knowing a double-click just toggled the window.
    ''' </summary>
    Private Sub pnlTopBorder_DoubleClick(sender As Object, e As EventArgs) Handles pnlTopBorder.DoubleClick
        bypassMouseUpEvent = True
        Me.toggleFullScreen
    End Sub

    ''' <summary>
    ''' Move mode is switched on and the edge and offset snapshots are taken before any MouseMove
    ''' reads xpos1 and ypos1.
    ''' </summary>
    Private Sub pnlTopBorder_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlTopBorder.MouseDown
        doToggleFormMoveEvent(True)
        Me.captureFormStats
    End Sub

    Private Sub pnlTopBorder_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlTopBorder.MouseUp
        doToggleFormMoveEvent(False)

        Dim bIsSnapped As Boolean = False
        Dim formSnapDetails As ezfpWindowSnapParams
        formSnapDetails = Nothing

        ' The snap record is looked up by window handle only for snappable forms. A non-zero
        ' snapkey marks the window as snapped.
        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If c.snappable Then
            formSnapDetails = doGetWindowSnapObj(Me.Handle)
            If formSnapDetails.snapkey <> 0 Then bIsSnapped = True
        End If

        ' In the snapped path the drag state is cleared here. In the other path this handler does
        ' not call doMouseUpEvent itself; the drag state, the double-click flag and the hover
        ' value go to the shared helper instead.
        If bIsSnapped Then
            doSnapMouseUpEvent(formSnapDetails, Me)
            Me.doMouseUpEvent()
        Else
            doGlobalFormControls_MouseUp(Me, Me.pnlTopBorder, Me.bypassMouseUpEvent, e, Me.mouseEvent, Me.meControlHover, False)
        End If
    End Sub

    Private Sub pnlTopBorder_MouseEnter(sender As Object, e As EventArgs) Handles pnlTopBorder.MouseEnter
        bMouseTopBorder = True
    End Sub

    ''' <summary>
    ''' Leaving the title panel cancels move mode. The panel is repainted only when a control was
    ''' highlighted, so ordinary leaves cost no repaint.
    ''' </summary>
    Private Sub pnlTopBorder_MouseLeave(sender As Object, e As EventArgs) Handles pnlTopBorder.MouseLeave
        doToggleFormMoveEvent(False)

        bMouseTopBorder = False
        If meControlHover Then
            meControlHover = 0
            doGlobalFormControls_RepaintTopControls(Me.pnlTopBorder)
        End If
    End Sub

    Private Sub pnlTopBorder_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlTopBorder.MouseMove
        Dim curMouseEvent As Integer = 0
        ' The shared position helper runs first, before the maximized and hover checks below read
        ' meControlHover.
        doGlobalFormControls_HandleMyFormControlPosition(Me, Me.pnlTopBorder, e)

        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)

        ' A maximized window neither moves nor resizes from the title panel. The cursor is reset
        ' and any latched mode is dropped.
        If Me.AmIMaximized Then Me.pnlTopBorder.Cursor = Cursors.Arrow : Me.mouseEvent = 0 : Exit Sub

        ' When hovering a title-bar control, resize detection and dragging are skipped so clicks
        ' reach the control.
        If meControlHover Then
            If Me.pnlTopBorder.Cursor <> Cursors.Arrow Then Me.pnlTopBorder.Cursor = Cursors.Arrow
            Exit Sub
        End If

        ' The mode is detected only while no drag is latched. Me.Top, Me.Left and MousePosition
        ' are all screen coordinates here. For example, with Left 100 and the cursor at X 105, X -
        ' Left is 5, which selects the top-left corner whenever the diagonal width exceeds 5.
        If mouseEvent = 0 Then
            If c.resizable Then
                If Math.Abs(Me.Top - MousePosition.Y) <= EZFP_BORDER_WIDTH Then
                    If MousePosition.X - Me.Left < EZFP_BORDER_RESIZE_DIAGONAL Then
                        Me.pnlTopBorder.Cursor = Cursors.SizeNWSE
                        curMouseEvent = 7
                    ElseIf Me.Right - MousePosition.X < EZFP_BORDER_RESIZE_DIAGONAL Then
                        Me.pnlTopBorder.Cursor = Cursors.SizeNESW
                        curMouseEvent = 8
                    Else
                        Me.pnlTopBorder.Cursor = Cursors.SizeNS
                        curMouseEvent = 6
                    End If
                ElseIf Math.Abs(Me.Left - MousePosition.X) <= EZFP_BORDER_WIDTH Then
                    If Math.Abs(Me.Top - MousePosition.Y) <= EZFP_BORDER_RESIZE_DIAGONAL Then
                        Me.pnlTopBorder.Cursor = Cursors.SizeNWSE
                        curMouseEvent = 7
                    Else
                        Me.pnlTopBorder.Cursor = Cursors.SizeWE
                        curMouseEvent = 1
                    End If
                ElseIf Math.Abs(Me.Right - MousePosition.X) <= EZFP_BORDER_WIDTH Then
                    If Math.Abs(Me.Top - MousePosition.Y) <= EZFP_BORDER_RESIZE_DIAGONAL Then
                        Me.pnlTopBorder.Cursor = Cursors.SizeNESW
                        curMouseEvent = 8
                    Else
                        Me.pnlTopBorder.Cursor = Cursors.SizeWE
                        curMouseEvent = 2
                    End If
                Else
                    Me.pnlTopBorder.Cursor = Cursors.Arrow
                    curMouseEvent = 9
                End If
            Else
                Me.pnlTopBorder.Cursor = Cursors.Arrow
                curMouseEvent = 9
            End If
        End If
        ' Without the left button the handler only updates the cursor. With it, the first move
        ' latches curMouseEvent and later moves reuse the latched mode.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = curMouseEvent
            End If
            ' Zero, meaning nothing latched, converts to False and skips the action.
            If Me.mouseEvent Then
                Select Case mouseEvent
                    Case 9
                        Me.doMyMouseMoveEvent()
                    Case Else
                        Me.doResizeCustomMe(mouseEvent, e)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every border's mouse-down refreshes the snapshots, so resize helpers start from the current
    ''' geometry.
    ''' </summary>
    Private Sub pnlRightBorder_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlRightBorder.MouseDown
        Me.captureFormStats
    End Sub
    ''' <summary>
    ''' On the right border, the lowest diagonal-height strip gives the bottom-right corner (5) and
    ''' the rest gives a right-edge resize (2). For a non-resizable form curMouseEvent stays 0, so
    ''' nothing latches and a drag does nothing.
    ''' </summary>
    Private Sub pnlRightBorder_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlRightBorder.MouseMove
        If Me.AmIMaximized Then Me.pnlRightBorder.Cursor = Cursors.Arrow : Me.mouseEvent = 0 : Exit Sub
        Dim curMouseEvent As Integer = 0

        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If Me.mouseEvent = 0 And c.resizable Then
            If Me.Bottom - MousePosition.Y < EZFP_BORDER_RESIZE_DIAGONAL Then
                Me.pnlRightBorder.Cursor = Cursors.SizeNWSE
                curMouseEvent = 5
            Else
                Me.pnlRightBorder.Cursor = Cursors.SizeWE
                curMouseEvent = 2
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = curMouseEvent
            End If
            If Me.mouseEvent Then Me.doResizeCustomMe(mouseEvent, e)
        End If
    End Sub
    Private Sub pnlLeft_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlLeftBorder.MouseDown
        Me.captureFormStats
    End Sub
    ''' <summary>
    ''' Mirrors the right border: the bottom-left corner (4) near the bottom, otherwise a left-edge
    ''' resize (1).
    ''' </summary>
    Private Sub pnlLeft_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlLeftBorder.MouseMove
        If Me.AmIMaximized Then Me.pnlLeftBorder.Cursor = Cursors.Arrow : Me.mouseEvent = 0 : Exit Sub
        Dim curMouseEvent As Integer = 0

        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If Me.mouseEvent = 0 And c.resizable Then
            If Me.Bottom - MousePosition.Y < EZFP_BORDER_RESIZE_DIAGONAL Then
                Me.pnlLeftBorder.Cursor = Cursors.SizeNESW
                curMouseEvent = 4
            Else
                Me.pnlLeftBorder.Cursor = Cursors.SizeWE
                curMouseEvent = 1
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = curMouseEvent
            End If
            If Me.mouseEvent Then Me.doResizeCustomMe(mouseEvent, e)
        End If
    End Sub
    Private Sub pnlBottomBorder_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlBottomBorder.MouseDown
        Me.captureFormStats
    End Sub
    ''' <summary>
    ''' Along the bottom, the two end zones select bottom-left (4) or bottom-right (5); the middle
    ''' selects a vertical resize (3).
    ''' </summary>
    Private Sub pnlBottomBorder_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlBottomBorder.MouseMove
        If Me.AmIMaximized Then Me.pnlBottomBorder.Cursor = Cursors.Arrow : Me.mouseEvent = 0 : Exit Sub
        Dim curMouseEvent As Integer = 0

        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If Me.mouseEvent = 0 And c.resizable Then
            If MousePosition.X - Me.Left < EZFP_BORDER_RESIZE_DIAGONAL Then
                Me.pnlBottomBorder.Cursor = Cursors.SizeNESW
                curMouseEvent = 4
            ElseIf Me.Right - MousePosition.X < EZFP_BORDER_RESIZE_DIAGONAL Then
                Me.pnlBottomBorder.Cursor = Cursors.SizeNWSE
                curMouseEvent = 5
            Else
                Me.pnlBottomBorder.Cursor = Cursors.SizeNS
                curMouseEvent = 3
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If mouseEvent = 0 Then
                mouseEvent = curMouseEvent
            End If
            If Me.mouseEvent Then Me.doResizeCustomMe(mouseEvent, e)
        End If
    End Sub
    
    ''' <summary>
    ''' Must run at mouse-down. A later call would measure offsets from a position the form has
    ''' already moved or resized to.
    ''' </summary>
    Private Sub captureFormStats()
        Me.meRight = Me.Right
        Me.meBottom = Me.Bottom
        Me.meLeftPad = Math.Abs(Me.Left - MousePosition.X)
        Me.meRightPad = Math.Abs(Me.Right - MousePosition.X)
        Me.meTopPad = Math.Abs(Me.Top - MousePosition.Y)
        Me.meBottomPad = Math.Abs(Me.Bottom - MousePosition.Y)
        Me.xpos1 = MousePosition.X - Me.Location.X
        Me.ypos1 = MousePosition.Y - Me.Location.Y
    End Sub
    ''' <summary>
    ''' The left button and resizability are checked again here, so a stale latched mode cannot
    ''' resize a form that has become non-resizable. All four panels are passed so the helper can
    ''' reach each border.
    ''' </summary>
    Private Sub doResizeCustomMe(i As Integer, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim c As New ezfpGlobalFormControls()
            doGlobalFormControls_getFormObjectReference(Me, c)
            If c.resizable Then
                doGlobaleResizeMe(Me, i, e, pnlTopBorder, pnlBottomBorder, pnlLeftBorder, pnlRightBorder)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Painting is skipped in the designer. The form's Text is passed as the caption, along with
    ''' the hover, drag and maximized state.
    ''' </summary>
    Private Sub pnlTopBorder_Paint(sender As Object, e As PaintEventArgs) Handles pnlTopBorder.Paint
        If Not Me.DesignMode Then doGlobalFormControls_Paint(Me, Me.pnlTopBorder, Me.meControlHover, Me.mouseEvent, Me.bMouseTopBorder, e.Graphics, Me.AmIMaximized, Me.Text, 0, False, False)
    End Sub
    ''' <summary>
    ''' Releasing on any side border ends the drag by clearing the latched mode.
    ''' </summary>
    Private Sub pnlRightBorder_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlRightBorder.MouseUp
        Me.doMouseUpEvent()
    End Sub
    Private Sub pnlRightBorder_Paint(sender As Object, e As PaintEventArgs) Handles pnlRightBorder.Paint
        ' The side codes 1 (left), 2 (right) and 3 (bottom) match the resize mode codes used for
        ' those edges.
        If Not Me.DesignMode Then doGlobalPaintBorderPanel(Me.pnlRightBorder, e.Graphics, Me, 2)
    End Sub
    Private Sub pnlLeftBorder_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlLeftBorder.MouseUp
        Me.doMouseUpEvent()
    End Sub
    Private Sub pnlLeftBorder_Paint(sender As Object, e As PaintEventArgs) Handles pnlLeftBorder.Paint
        If Not Me.DesignMode Then doGlobalPaintBorderPanel(Me.pnlLeftBorder, e.Graphics, Me, 1)
    End Sub
    Private Sub pnlBottomBorder_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlBottomBorder.MouseUp
        Me.doMouseUpEvent()
    End Sub
    Private Sub pnlBottomBorder_Paint(sender As Object, e As PaintEventArgs) Handles pnlBottomBorder.Paint
        If Not Me.DesignMode Then doGlobalPaintBorderPanel(Me.pnlBottomBorder, e.Graphics, Me, 3)
    End Sub
    Public Sub doMouseUpEvent()
        mouseEvent = 0
    End Sub
    ''' <summary>
    ''' Exits without effect when the form lacks a maximize box or control box, or is not resizable.
    ''' After the toggle, two named forms get follow-up handling.
    ''' </summary>
    Public Sub toggleFullScreen(Optional ByVal forceFullScreen As Boolean = False)
        If Not Me.MaximizeBox Or Not Me.ControlBox Then Exit Sub
        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If Not c.resizable Then Exit Sub

        globalToggleFullScreen(Me, forceFullScreen)
        Select Case Me.Name
            Case "frmSettings"
                ' The bounds are copied to r, passed with the bounds of the screen showing
                ' frmMain, and then written back to Bounds.
                Dim r As Rectangle = Me.Bounds
                ensureFormOnScreen(r, Me, Screen.FromControl(frmMain).Bounds)
                Me.Bounds = r
            Case "frmMediaInfo"
                frmMediaInfo.resizeMyImage()
        End Select
    End Sub
    ''' <summary>
    ''' Parses sColor as hex with or without a leading "#", falling back to inColor when sColor is
    ''' empty. A positive incr darkens each channel and a negative one lightens it, clamped to
    ''' 0..255. For example, "#404040" (64,64,64) with incr 40 gives 24,24,24.
    ''' </summary>
    Public Shared Function calcHighlightBorder(ByRef sColor As String, Optional ByRef inColor As Color = Nothing, Optional incr As Integer = 40, Optional calcOpposite As Boolean = False) As Color
        Dim mColor As Color
        If sColor.Length > 0 Then
            If InStr(sColor, "#") > 0 Then
                mColor = ColorTranslator.FromHtml(sColor)
            Else
                mColor = ColorTranslator.FromHtml("#" & sColor)
            End If
        Else
            If IsNothing(inColor) Then inColor = Color.Black
            mColor = inColor
        End If

        ' With calcOpposite, dark colours are lightened instead of darkened. "#404040" sums to
        ' 192, below 200, so incr becomes -40 and the result is 104,104,104.
        If calcOpposite Then
            ' The CInt conversions keep the channel sum in Integer, so totals above 255 don't
            ' overflow Byte arithmetic.
            If CInt(mColor.R) + CInt(mColor.G) + CInt(mColor.B) < 200 Then
                incr = incr * -1
            End If
        End If

        ' Subtracting a negative incr raises each channel, so this branch caps at 255. The other
        ' branch floors at 0.
        If incr < 0 Then
            mColor = Color.FromArgb(IIf(mColor.R - incr < 255, mColor.R - incr, 255), IIf(mColor.G - incr < 255, mColor.G - incr, 255), IIf(mColor.B - incr < 255, mColor.B - incr, 255))
        Else
            mColor = Color.FromArgb(IIf(mColor.R - incr > 0, mColor.R - incr, 0), IIf(mColor.G - incr > 0, mColor.G - incr, 0), IIf(mColor.B - incr > 0, mColor.B - incr, 0))
        End If

        Return mColor
    End Function

    ''' <summary>
    ''' Runs on every resize. It reapplies the theme and repaints the borders; only the listed form
    ''' names also have their contents colourised.
    ''' </summary>
    Public Sub recolorMe()
        doGlobalRecolorMe(Me)
        doResizeMe()
        Select Case Me.Name
            Case "VideoSearch", "frmMediaInfo", "frmEZFPEditSettings", "frmEZFPMessageBox", "frmEZFPProcessFiles"
                doColorizeFormUsingEZFPTheme(Me, False)
        End Select
    End Sub
    ''' <summary>
    ''' Refresh forces an immediate synchronous repaint of each border panel, rather than waiting
    ''' for a queued invalidate.
    ''' </summary>
    Public Sub doResizeMe()
        Me.pnlTopBorder.Refresh()
        Me.pnlLeftBorder.Refresh()
        Me.pnlRightBorder.Refresh()
        Me.pnlBottomBorder.Refresh()
    End Sub
    ''' <summary>
    ''' The new location is the cursor minus the grab offset. Form at (100,50) grabbed at (130,60)
    ''' gives offsets 30 and 10, so moving the cursor to (400,300) places the form at (370,290).
    ''' </summary>
    Private Sub doMyMouseMoveEvent()
        newpoint = MousePosition
        newpoint.X -= xpos1
        newpoint.Y -= ypos1
        Me.Location = newpoint

        Dim c As New ezfpGlobalFormControls()
        doGlobalFormControls_getFormObjectReference(Me, c)
        If c.snappable Then
            Dim formSnapDetails As ezfpWindowSnapParams = doGetWindowSnapObj(Me.Handle)
            ' Dragging a snapped window unsnaps it and restores the bounds stored in snapRect.
            If formSnapDetails.isSnapped Then
                formSnapDetails.isSnapped = False
                Me.Bounds = formSnapDetails.snapRect
            End If
            ' The record is written back by handle so the cleared isSnapped persists.
            ' doCheckSnapWindow then tests the new position for snapping.
            doSetWindowSnapObj(Me.Handle, formSnapDetails)
            doCheckSnapWindow(Me)
        End If
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs)
        If Not Me.DesignMode Then Me.recolorMe()
    End Sub
    Public Sub New()
        InitializeComponent()
        ' The resize handler is attached only outside design mode, so the designer never runs
        ' recolorMe.
        If Not Me.DesignMode Then AddHandler Me.Resize, AddressOf Me_Resize
    End Sub

    ''' <summary>
    ''' Hold the requested default buttons until the timer tick assigns them to the form.
    ''' </summary>
    Private _CancelButton As MyMediaViewer.EZFP_Button
    Private _AcceptButton As MyMediaViewer.EZFP_Button
    ''' <summary>
    ''' Clears the form's current defaults and stores the new ones. Enter and Escape therefore have
    ''' no default target until the timer's first tick.
    ''' </summary>
    Public Sub EnableDefaultButtons(ByRef in_AcceptButton As EZFP_Button, ByRef in_CancelButton As EZFP_Button)
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        _AcceptButton = in_AcceptButton
        _CancelButton = in_CancelButton
        Me.tmrHandleDefaultButtons.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so it fires once per EnableDefaultButtons call and then
    ''' installs both buttons.
    ''' </summary>
    Private Sub tmrHandleDefaultButtons_Tick(sender As Object, e As EventArgs) Handles tmrHandleDefaultButtons.Tick
        Me.tmrHandleDefaultButtons.Enabled = False
        Me.AcceptButton = _AcceptButton
        Me.CancelButton = _CancelButton
    End Sub
End Class
