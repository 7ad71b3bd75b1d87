' Draws text over an embedded media player in a see-through window owned by that player: a
' persistent message, a short-lived status message, subtitles and notifications. Callers pass text
' through the doDisplay methods, each of which stores it, restarts the tick count and requests a
' repaint. The Paint handler then draws the non-empty strings. tick() is called by other code: its
' first call starts Timer1, and nothing is drawn until Timer1 has fired and INITED is 2. Later
' ticks expire the short-lived strings, and doStartOverlayProcess and doEndOverlayProcess show and
' hide the window over the player.
Imports WMPLib
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.ControlPaint

Public Class frmEZFPPlayerOverlay
    Inherits EZFPExtendedForm
    ''' <summary>
    ''' _msg, _notification, _duration and _volume are transient, because tick() clears them after a
    ''' few ticks. _subtitle and _persistantMsg stay until a caller replaces or clears them.
    ''' </summary>
    Private _msg As String = ""
    Private _duration As String = ""
    Private _volume As String = ""
    Private _percent As Integer = -1
    Private _subtitle As String = ""
    Private _notification As String = ""
    Private _persistantMsg As String = ""
    Dim persistantMsgFont As Font
    Dim msgFont As Font
    Dim subtitleFont As Font
    ''' <summary>
    ''' Counts ticks since the last display update; every doDisplay call resets it to 0 so fresh
    ''' text gets a full expiry cycle.
    ''' </summary>
    Dim tickcnt As Integer = 0
    Public hideme As Boolean = False
    ''' <summary>
    ''' Set on the first doStartOverlayProcess call; until then doSetMyPosition does nothing.
    ''' </summary>
    Private IAMLOADED As Boolean = False
    ''' <summary>
    ''' Startup state: 0 before the first tick, 1 while waiting for Timer1, and 2 once painting and
    ''' tick expiry are enabled.
    ''' </summary>
    Private INITED As Integer = 0

    Private transformUpPosition As Point
    Private transformDownPosition As Point
    Private transformLeftPosition As Point
    Private transformRightPosition As Point
    Private transformZoomInPosition As Point
    Private transformZoomOutPosition As Point
    Private transformSavePosition As Point
    Private transformClosePosition As Point
    Private transformDeletePosition As Point
    Private transformCenterPosition As Point
    Private subtitlePaddingHeight As Integer = 0
    Private subtitlePaddingWidth As Integer = 0
    Private transformSize As Integer = 32

    Public Sub New()
        InitializeComponent()
        SetDoubleBuffered(picVideoPreview)
    End Sub

    ''' <summary>
    ''' Load assigns its own subtitle font, so a font set here before the form loads is replaced.
    ''' Afterwards the new font is used on the next paint.
    ''' </summary>
    Public Sub setSubtitleFont(ByRef _subtitleFont As Font)
        subtitleFont = _subtitleFont
        doUpdateDisplay()
    End Sub

    ''' <summary>
    ''' Hands focus straight back to the player, so keyboard input keeps going to it even when the
    ''' overlay is activated.
    ''' </summary>
    Private Sub frmEZFPPlayerOverlay_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus
        frmEmbeddedWMP.Focus()
    End Sub

    Private Sub frmEZFPPlayerOverlay_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' The overlay covers the video, so wheel and move events it receives are forwarded to the
        ' player's own handlers.
        AddHandler Me.MouseWheel, AddressOf frmEmbeddedWMP.ezfpPlayer_MouseWheelEvent
        AddHandler Me.MouseMove, AddressOf frmEmbeddedWMP.ezfpPlayer_MouseMoveEvent
        ' Making the player the owner keeps this window in front of it and lets it follow the
        ' player when minimized or closed.
        Me.Owner = frmEmbeddedWMP
        ' Font sizes and subtitle padding come from getDPIElementValue, each converted to a whole
        ' number by CInt.
        msgFont = New Font("Tahoma", CInt(getDPIElementValue(32, 0, "")), FontStyle.Bold)
        persistantMsgFont = New Font("Tahoma", CInt(getDPIElementValue(33, 0, "")), FontStyle.Bold)
        subtitleFont = New Font("Arial", CInt(getDPIElementValue(34, 0, "")), FontStyle.Bold)
        subtitlePaddingHeight = CInt(getDPIElementValue(35, 0, ""))
        subtitlePaddingWidth = CInt(getDPIElementValue(36, 0, ""))
    End Sub

    Public Sub doDisplayDurationVolume(ByVal duration As String, ByVal volume As String)
        _duration = duration
        _volume = volume
        doUpdateDisplay()
    End Sub

    Public Sub doDisplayPersistantMsg(ByVal persistantMsg As String)
        _persistantMsg = persistantMsg
        doUpdateDisplay()
    End Sub

    Public Sub doClearPersistantMsg()
        _persistantMsg = ""
        doUpdateDisplay()
    End Sub

    Public Sub doDisplayMsg(ByVal msg As String, Optional ByVal percent As Integer = -1)
        _msg = msg
        _percent = percent
        doUpdateDisplay()
    End Sub

    Public Sub doDisplaySubtitle(ByVal subtitle As String)
        _subtitle = subtitle
        doUpdateDisplay()
    End Sub

    Public Sub doDisplayNotification(ByVal notification As String)
        _notification = notification
        doUpdateDisplay()
    End Sub

    ''' <summary>
    ''' Restarting tickcnt gives new text a full expiry cycle in tick(). Invalidate only queues a
    ''' repaint, which Paint skips until the form is opaque and INITED is 2.
    ''' </summary>
    Private Sub doUpdateDisplay()
        tickcnt = 0
        Me.Invalidate()
    End Sub

    Private Sub captureTransformPositions()
        ' Places the arrow images around the middle of the form. For an 800x600 form and a
        ' 32-pixel up image, X = (800 - 32) / 2 = 384 and Y = 300 - 64 = 236. Up and left sit two
        ' image sizes before the center, and down and right one size after it. The Double results
        ' of / are converted to whole pixels for Point.
        transformUpPosition = New Point((Me.Width - My.Resources.transform_up.Width) / 2, (Me.Height / 2) - My.Resources.transform_up.Height * 2)
        transformDownPosition = New Point((Me.Width - My.Resources.transform_down.Width) / 2, (Me.Height / 2) + My.Resources.transform_down.Height)
        transformLeftPosition = New Point((Me.Width / 2) - My.Resources.transform_left.Width * 2, (Me.Height - My.Resources.transform_left.Height) / 2)
        transformRightPosition = New Point((Me.Width / 2) + My.Resources.transform_right.Width, (Me.Height - My.Resources.transform_left.Height) / 2)

        ' The remaining buttons form a row level with the up arrow, starting 100 pixels to its
        ' right, with each one 50 pixels after the previous one.
        transformZoomInPosition = New Point(transformUpPosition.X + 100, transformUpPosition.Y)
        transformZoomOutPosition = New Point(transformZoomInPosition.X + 50, transformUpPosition.Y)
        transformCenterPosition = New Point(transformZoomOutPosition.X + 50, transformUpPosition.Y)
        transformDeletePosition = New Point(transformCenterPosition.X + 50, transformUpPosition.Y)
        transformSavePosition = New Point(transformDeletePosition.X + 50, transformUpPosition.Y)
        transformClosePosition = New Point(transformSavePosition.X + 50, transformUpPosition.Y)
    End Sub

    Private Sub frmEZFPPlayerOverlay_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Offset in pixels between the shadow pass and the main text pass.
        Dim padWidth As Integer = 1
        ' Pure Black is the TransparencyKey set in doStartOverlayProcess, so the shadow and
        ' subtitle box use near-black #030303, which stays visible instead of turning see-through.
        Dim bgColor As Color = ColorTranslator.FromHtml("#FCFCFC")
        Dim fgColor As Color = ColorTranslator.FromHtml("#030303")
        Dim debug As Boolean = False
        ' Nothing is drawn while Opacity is 0, as doEndOverlayProcess sets it, or before Timer1
        ' has set INITED to 2.
        If Me.Opacity = 1 And INITED = 2 Then
            ' Any exception while measuring or drawing is caught and ignored, so a failed paint
            ' leaves the frame partly drawn rather than raising from the Paint event.
            Try
                ' Duration and volume are not drawn here, but either one being non-empty is still
                ' enough to enter the drawing block.
                If ((_msg.Length > 0) Or (_subtitle.Length > 0) Or (_notification.Length > 0) Or (_duration.Length > 0) Or (_volume.Length > 0) Or (_persistantMsg.Length > 0)) Then
                    'Set up my underlay rectangle coordinates relative to the client screen so that I can create my paint object relative to my client's screen coordinates
                    'Set up my overlay rectangle coordinates relative to my object's client coordinates
                    Dim clientRect1 As Point = frmEmbeddedWMP.PlayerSplitContainer.Panel2.PointToScreen(New Point(0, 0))
                    ' The underlay is the player's video area converted into this form's client
                    ' coordinates. The overlay is the same rectangle shifted by padWidth for the
                    ' shadow pass.
                    Dim myUnderlayRectangle, myOverlayRectangle As Rectangle
                    'We need to shift the underlay and overlay down by the heights of the top panel including its top border
                    Dim myMargin As Integer = 5

                    ' When the player is maximized or auto-hides its controls, a visible top
                    ' button panel lies over the video panel, so the text area starts below it.
                    If (frmEmbeddedWMP.AmIMaximized Or frmEmbeddedWMP.chkPlayerAutoHideControls.Checked) AndAlso frmEmbeddedWMP.pnlTopButtons.Visible Then
                        clientRect1.Y += frmEmbeddedWMP.pnlTopButtons.Height
                    End If
                    clientRect1.X += myMargin
                    clientRect1.Y += myMargin

                    ' Subtracting this form's screen position turns the screen point into client
                    ' coordinates, since doSetMyPosition places the form in screen coordinates.
                    myUnderlayRectangle.X = clientRect1.X - Me.Left
                    myUnderlayRectangle.Y = clientRect1.Y - Me.Top
                    myUnderlayRectangle.Width = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Width
                    ' Example: an 800x450 panel that is maximized, with a 60-pixel bottom panel
                    ' and a visible 40-pixel top panel, gives height 450 - 60 - 40 = 350. After
                    ' the 5-pixel margin on both sides, that becomes 340, and the width becomes
                    ' 790.
                    If frmEmbeddedWMP.AmIMaximized Or frmEmbeddedWMP.chkPlayerAutoHideControls.Checked Then
                        myUnderlayRectangle.Height = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Height - frmEmbeddedWMP.pnlBottomControls.Height - If(frmEmbeddedWMP.pnlTopButtons.Visible, frmEmbeddedWMP.pnlTopButtons.Height, 0)
                    Else
                        myUnderlayRectangle.Height = frmEmbeddedWMP.PlayerSplitContainer.Panel2.Height
                    End If

                    myUnderlayRectangle.Width = myUnderlayRectangle.Width - (myMargin * 2)
                    myUnderlayRectangle.Height = myUnderlayRectangle.Height - (myMargin * 2)

                    If debug Then

                        ControlPaint.DrawBorder(e.Graphics, myUnderlayRectangle, Color.Green, 1, ButtonBorderStyle.Solid, Color.Green, 1, ButtonBorderStyle.Solid, Color.Green, 1, ButtonBorderStyle.Solid, Color.Green, 1, ButtonBorderStyle.Solid)
                    End If
                    ' Rectangle is a structure, so this copies it and shifting the overlay leaves
                    ' the underlay unchanged. Dark text in the overlay followed by light text in
                    ' the underlay shows a 1-pixel shadow below and to the right.
                    myOverlayRectangle = myUnderlayRectangle
                    myOverlayRectangle.X += padWidth
                    myOverlayRectangle.Y += padWidth

                    Dim g As Graphics = e.Graphics
                    g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

                    ' The persistent message is centered in the video area and is suppressed while
                    ' the player's logo overlay is showing.
                    If _persistantMsg.Length > 0 AndAlso Not frmEmbeddedWMP.picOverlayEZFPLogo.Visible Then
                        Using persistantMsgStringFormat = New StringFormat()
                            ' Center-justify each line of text.
                            persistantMsgStringFormat.Alignment = StringAlignment.Center
                            ' Center the block of text (top to bottom) in the rectangle.
                            persistantMsgStringFormat.LineAlignment = StringAlignment.Center
                            Using persistantMsgBgBrush = New SolidBrush(fgColor)
                                '************************************************************************************
                                'First we draw our background text to give the DrawString the illusion of a shadow effect
                                '************************************************************************************
                                e.Graphics.DrawString(_persistantMsg, persistantMsgFont, persistantMsgBgBrush, myOverlayRectangle, persistantMsgStringFormat)
                            End Using
                            Using persistantMsgFgBrush = New SolidBrush(bgColor)
                                '************************************************************************************
                                'Then we drawn our foreground text using the extended rectangle for true centering
                                '************************************************************************************
                                e.Graphics.DrawString(_persistantMsg, persistantMsgFont, persistantMsgFgBrush, myUnderlayRectangle, persistantMsgStringFormat)
                            End Using
                        End Using
                    End If

                    ' A status message is bottom-aligned and, while present, hides both subtitles
                    ' and notifications because of the ElseIf below.
                    If _msg.Length > 0 Then
                        Using msgStringFormat = New StringFormat()
                            ' Center-justify each line of text.
                            msgStringFormat.Alignment = StringAlignment.Center
                            ' Align the block of text to the bottom of the rectangle.
                            msgStringFormat.LineAlignment = StringAlignment.Far
                            Using msgBgBrush = New SolidBrush(fgColor)
                                '************************************************************************************
                                'First we draw our background text to give the DrawString the illusion of a shadow effect
                                '************************************************************************************
                                e.Graphics.DrawString(_msg, msgFont, msgBgBrush, myOverlayRectangle, msgStringFormat)
                            End Using
                            Using msgFgBrush = New SolidBrush(bgColor)
                                '************************************************************************************
                                'Then we drawn our foreground text using the extended rectangle for true centering
                                '************************************************************************************
                                e.Graphics.DrawString(_msg, msgFont, msgFgBrush, myUnderlayRectangle, msgStringFormat)
                            End Using
                        End Using

                    ElseIf _subtitle.Length > 0 Or _notification.Length > 0 Then
                        Using subtitleFgStringFormat = New StringFormat()
                            ' A notification takes priority over a subtitle: the subtitle is drawn
                            ' only when no notification is set.
                            If _notification.Length = 0 Then
                                subtitleFgStringFormat.Alignment = StringAlignment.Center
                                subtitleFgStringFormat.LineAlignment = StringAlignment.Center
                                Using subtitleStringFormat As New StringFormat
                                    subtitleStringFormat.Alignment = StringAlignment.Near
                                    subtitleStringFormat.LineAlignment = StringAlignment.Near
                                    Using gp As New Drawing2D.GraphicsPath
                                        ' The subtitle is measured as a glyph path. The origin
                                        ' (100, 100) only affects where the bounds lie, and both X
                                        ' and Y are replaced below.
                                        gp.AddString(_subtitle, subtitleFont.FontFamily, CInt(subtitleFont.Style), subtitleFont.Size, New Point(100, 100), subtitleStringFormat)
                                        Dim subtitleRect As RectangleF = gp.GetBounds
                                        subtitleRect.Width = subtitleRect.Width + 140
                                        ' Extra height grows with the font size, taking the first
                                        ' matching band: a size of 16 falls in <= 18 and gets 40
                                        ' more, while a size of 30 gets 80.
                                        Select Case subtitleFont.Size
                                            Case <= 12
                                                subtitleRect.Height = subtitleRect.Height + 20
                                            Case <= 18
                                                subtitleRect.Height = subtitleRect.Height + 40
                                            Case <= 28
                                                subtitleRect.Height = subtitleRect.Height + 60
                                            Case Else
                                                subtitleRect.Height = subtitleRect.Height + 80
                                        End Select
                                        ' The DPI-based padding read in Load is added on top of
                                        ' the fixed 140-pixel width and the size-based height.
                                        subtitleRect.Height = subtitleRect.Height + subtitlePaddingHeight
                                        subtitleRect.Width = subtitleRect.Width + subtitlePaddingWidth

                                        ' Centers the box horizontally and lifts its bottom 20
                                        ' pixels above the video area's bottom. With underlay X 5,
                                        ' width 790 and a 400-wide box, X = 5 + 195 = 200.
                                        subtitleRect.X = myUnderlayRectangle.X + CInt((myUnderlayRectangle.Width - subtitleRect.Width) / 2)
                                        subtitleRect.Y = myUnderlayRectangle.Y + (myUnderlayRectangle.Height - subtitleRect.Height - 20)
                                        '************************************************************************************
                                        'First we draw our background box behind the subtitle text
                                        '************************************************************************************
                                        Using subtitleBgBrush = New SolidBrush(fgColor)
                                            ' The near-black box stays visible against the
                                            ' transparent background, so the centered light text
                                            ' on it is readable over any video.
                                            e.Graphics.FillRectangle(subtitleBgBrush, subtitleRect)
                                        End Using
                                        Using subtitleFgBrush = New SolidBrush(bgColor)
                                            '************************************************************************************
                                            'Then we drawn our forground text using the extended rectangle for true centering
                                            '************************************************************************************
                                            e.Graphics.DrawString(_subtitle, subtitleFont, subtitleFgBrush, subtitleRect, subtitleFgStringFormat)
                                        End Using
                                    End Using
                                End Using
                            Else
                                ' Notifications get no box; they use the subtitle font,
                                ' bottom-aligned, with the same two-pass shadow as the status
                                ' message.
                                subtitleFgStringFormat.Alignment = StringAlignment.Center
                                subtitleFgStringFormat.LineAlignment = StringAlignment.Far
                                Using subtitleBgBrush = New SolidBrush(fgColor)
                                    '************************************************************************************
                                    'First we draw our background text to give the DrawString the illusion of a shadow effect
                                    '************************************************************************************
                                    e.Graphics.DrawString(_notification, subtitleFont, subtitleBgBrush, myOverlayRectangle, subtitleFgStringFormat)
                                End Using
                                Using subtitleFgBrush = New SolidBrush(bgColor)
                                    '************************************************************************************
                                    'Then we drawn our forground text using the extended rectangle for true centering.
                                    '************************************************************************************
                                    e.Graphics.DrawString(_notification, subtitleFont, subtitleFgBrush, myUnderlayRectangle, subtitleFgStringFormat)
                                End Using
                            End If
                        End Using
                    End If
End If

            Catch ex As Exception

            End Try
            If debug Then ControlPaint.DrawBorder(e.Graphics, e.ClipRectangle, Color.Red, 1, ButtonBorderStyle.Solid, Color.Red, 1, ButtonBorderStyle.Solid, Color.Red, 1, ButtonBorderStyle.Solid, Color.Red, 1, ButtonBorderStyle.Solid)

        End If
    End Sub

    ''' <summary>
    ''' Fits the overlay to the player's video area in screen coordinates; it does nothing until the
    ''' first doStartOverlayProcess call has set IAMLOADED.
    ''' </summary>
    Public Sub doSetMyPosition()
        If IAMLOADED Then
            Dim clientRect As New Rectangle
            Dim curPoint = frmEmbeddedWMP.PointToScreen(New Point(0, 0))
            ' Visible top border and button panels are skipped so the overlay starts below them.
            Dim curShift As Integer = If(frmEmbeddedWMP.pnlTopBorder.Visible, frmEmbeddedWMP.pnlTopBorder.Height, 0) + If(frmEmbeddedWMP.pnlTopButtons.Visible, frmEmbeddedWMP.pnlTopButtons.Height, 0)
            clientRect.X = curPoint.X
            clientRect.Y = curPoint.Y + curShift
            clientRect.Width = frmEmbeddedWMP.Width
            ' Example: a 1000x700 player with a 4-pixel top border, 40-pixel buttons and an
            ' 80-pixel bottom container gives a shift of 44 and a height of 700 - 80 - 44 = 576.
            clientRect.Height = frmEmbeddedWMP.Height - frmEmbeddedWMP.pnlBottomContainer.Height - curShift
            ' When the player is neither maximized nor docked, its border panels are excluded: the
            ' left border's width comes off both sides, and the bottom border's height comes off
            ' the bottom.
            If frmEmbeddedWMP.AmIMaximized = False And frmEmbeddedWMP.myezfpMediaDockState <> frmEmbeddedWMP.ezfpMediaDockState.docked Then
                clientRect.X += frmEmbeddedWMP.pnlLeftBorder.Width
                clientRect.Width = clientRect.Width - (frmEmbeddedWMP.pnlLeftBorder.Width * 2)
                clientRect.Height = clientRect.Height - frmEmbeddedWMP.pnlBottomBorder.Height
            End If
            ' Bounds is assigned only on a real change, avoiding a move and repaint on every call;
            ' the repaint is also skipped while the form is hidden or faded out.
            If Me.Bounds <> clientRect Then
                Me.Bounds = clientRect
                If Me.Visible And Me.Opacity = 1 Then
                    Me.Invalidate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Until INITED is 2, this only starts Timer1 on the first call. After that, each call advances
    ''' tickcnt, which every doDisplay call resets to 0.
    ''' </summary>
    Public Sub tick()
        If INITED = 2 Then
            tickcnt += 1
            Dim updateText As Boolean = False

            ' Static locals keep their values between calls for this instance and hold the last
            ' strings seen, so a repaint is requested only when something changed.
            Static msgcache As String = ""
            Static notificationcache As String = ""
            Static durationcache As String = ""
            Static volumecache As String = ""
            ' Trace after doDisplayMsg("Paused"): tick 1 does nothing, and tick 2 caches "Paused"
            ' and clears _msg. Tick 3 sees the cache differ from the empty _msg, repaints without
            ' the text and restarts at 0, so a message lasts about two to three ticks.
            Select Case tickcnt
                Case 2
                    If Not msgcache.Equals(_msg) Then
                        updateText = True
                    End If
                    msgcache = _msg
                    _msg = ""
                Case Is >= 3
                    If Not msgcache.Equals(_msg) Then
                        updateText = True
                    End If
                    msgcache = _msg
                    If Not notificationcache.Equals(_notification) Then
                        updateText = True
                    End If
                    notificationcache = _notification
                    If Not durationcache.Equals(_duration) Then
                        updateText = True
                    End If
                    durationcache = _duration

                    If Not volumecache.Equals(_volume) Then
                        updateText = True
                    End If
                    volumecache = _volume

                    _msg = ""
                    _notification = ""
                    _volume = ""
                    _duration = ""
                    ' Restarting the count repeats the cycle, so a notification must be sent again
                    ' each cycle to stay visible.
                    tickcnt = 0
            End Select

            If updateText Then
                ' Repositioning before the repaint keeps the overlay aligned if the player has
                ' moved or resized.
                doSetMyPosition()
                Me.Invalidate()
            End If
        Else
            ' INITED 1 means Timer1 is already pending, so later calls do nothing until
            ' Timer1_Tick sets it to 2.
            If INITED = 0 Then
                INITED = 1
                Timer1.Enabled = True
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the very first call, doSetMyPosition returns without moving the form because IAMLOADED is
    ''' still False, so positioning takes effect from the next call. Passing notick skips the tick()
    ''' step.
    ''' </summary>
    Public Sub doStartOverlayProcess(Optional notick As Boolean = False)
        doSetMyPosition()
        If Not notick Then
            tick()
        End If
        If (Not Me.Visible Or Not IAMLOADED) Then
            IAMLOADED = True
            Me.Opacity = 1
            ' With Black as both background and TransparencyKey, every unpainted pixel is
            ' see-through, and only the drawn text and boxes appear over the video.
            Me.BackColor = Color.Black
            Me.TransparencyKey = Color.Black
            Me.Visible = True
            Me.BringToFront()
            ' Focus goes back to the player so showing the overlay does not take keyboard input
            ' from it.
            frmEmbeddedWMP.Focus()
            frmEmbeddedWMP.TopMost = frmEmbeddedWMP.TopMost
        End If

    End Sub

    ''' <summary>
    ''' Sets the shared g_ezfpShowOverlayMessage flag and clears hideme, then only hides the form.
    ''' The instance is kept and can be shown again by doStartOverlayProcess.
    ''' </summary>
    Public Sub doDispose()
        g_ezfpShowOverlayMessage = True
        Me.hideme = False
        doEndOverlayProcess()
    End Sub

    Public Sub doEndOverlayProcess()
        ' Opacity 0 blanks the window and makes Paint draw nothing until doStartOverlayProcess,
        ' which runs its setup again because the form is no longer visible, restores it to 1.
        If Me.Visible Then
            Me.Opacity = 0
            Me.Invalidate()
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' hideme records the request: True hides the overlay, and False shows it again through
    ''' doStartOverlayProcess, including a tick.
    ''' </summary>
    Public Sub doToggleMyVisibility(ByVal toggle As Boolean)
        hideme = toggle
        Select Case toggle
            Case True
                doEndOverlayProcess()
            Case False
                doStartOverlayProcess()
        End Select
    End Sub

    ''' <summary>
    ''' One-shot: disables itself on the first fire, marks startup complete and repaints so that
    ''' text set during startup appears.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        INITED = 2
        Me.Invalidate()
    End Sub
End Class
