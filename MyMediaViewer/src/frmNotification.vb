Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Borderless, always-on-top toast that is hidden rather than closed, so the same instance is
''' reused for every ShowNotification call.
''' </summary>
Public Class frmNotification

    ''' <summary>
    ''' These hold the last applied hex colour strings without the leading "#". They start empty so
    ''' the first setMyColors call always applies the theme.
    ''' </summary>
    Dim myBackColor As String = ""
    Dim myForeColor As String = ""
    Dim mySelectedForeColor As String = ""
    Dim startTime As Date
    ''' <summary>
    ''' The recoloured icon is built only once. Later theme changes reuse the icon coloured on that
    ''' first build.
    ''' </summary>
    Dim _Information As Image = Nothing

    ''' <summary>
    ''' Seconds at full opacity before the fade starts.
    ''' </summary>
    Private showTime As Integer = 5

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Set the Style
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        SetDoubleBuffered(pnlFillFooter)
        SetDoubleBuffered(pnlFillBody)
        SetDoubleBuffered(pnlFillHeader)
        SetDoubleBuffered(Me)
        SetDoubleBuffered(picNotification)
        SetDoubleBuffered(pnlLeft)

        'This form showed a slight flicker when it was hidden
        '  the original attempt  was to use doublebuffering set from code to all controls
        '  however the flicker present was solved by setting this property to true
        Me.DoubleBuffered = True
        Me.UpdateStyles()
    End Sub

    Private Sub setMyColors()
        ' set new user colors IF they have changed
        ' must use our PAGE colors
        If g_programColors.cPageHdrBackcolor <> myBackColor _
                Or g_programColors.cPageHdrForecolor <> myForeColor _
                Or g_programColors.cPageHdrSelected <> mySelectedForeColor Then

            ' save new values so that we DONT do it again unless they change again
            myBackColor = g_programColors.cPageHdrBackcolor
            myForeColor = g_programColors.cPageHdrForecolor
            mySelectedForeColor = g_programColors.cPageHdrSelected

            Dim _backcolor As Color = ColorTranslator.FromHtml("#" & myBackColor)
            Dim _forecolor As Color = ColorTranslator.FromHtml("#" & myForeColor)
            Dim _selectedForeColor As Color = ColorTranslator.FromHtml("#" & mySelectedForeColor)
            Dim iconColor As Color

            If isLightColor(, , 220) Then
                ' light backcolor
                Me.BackColor = calcHighlightBorder(g_programColors.cPageHdrForecolor, , 20, True)
                pnlFill.BackColor = _forecolor
                pnlLeft.BackColor = _forecolor
                lblHeader.ForeColor = _backcolor
                lblBody.ForeColor = _backcolor
                lblFooter.ForeColor = _backcolor
                iconColor = _backcolor
            Else
                ' dark backcolor
                Me.BackColor = calcHighlightBorder(g_programColors.cPageBackcolor, , 20, True)
                pnlFill.BackColor = _backcolor
                pnlLeft.BackColor = _backcolor
                lblHeader.ForeColor = _selectedForeColor
                lblBody.ForeColor = _forecolor
                lblFooter.ForeColor = _forecolor
                iconColor = _selectedForeColor
            End If
            ' icon color
            If IsNothing(_Information) Then
                ' get icon to use
                Dim _iconToReColor As Bitmap = If(EZFP_DPI <= 144, My.Resources.ezfp_message_information_64, My.Resources.ezfp_message_information_128)
                ' color it
                Using _tempIcon As Bitmap = doRecolorImage(_iconToReColor, ColorTranslator.FromHtml("#" & "000000"), iconColor)
                    ' The clone is needed because _tempIcon is disposed when the Using block ends.
                    _Information = CType(_tempIcon.Clone, Image)
                End Using
            End If
            picNotification.Image = _Information
            picNotification.Visible = True
        End If
    End Sub

    Public Function ShowNotification(header As String, body As String, Optional forceshow As Boolean = False) As Boolean
        ' if we have focus dont bother to show message
        ' otherwise the message may not be seen but at least we can clear our queue
        Dim tryToShow As Boolean = True
        If forceshow = False Then
            ezfpFocusedWindow = GetForegroundWindow()
            If doesMyAppHaveFocus() Then
                tryToShow = False
            End If
        End If

        If tryToShow Then
            lblHeader.Text = header
            lblBody.Text = body
            setMyColors()
            ' locate in lower right of current screen
            Me.Width = CInt(Screen.FromControl(frmMain).WorkingArea.Width / 5)
            Me.Height = CInt(Screen.FromControl(frmMain).WorkingArea.Height / 6)
            ' The right edge sits flush with the working area and the bottom sits 10 px above it.
            ' WorkingArea excludes the taskbar.
            SetDesktopLocation(Screen.FromControl(frmMain).WorkingArea.X + Screen.FromControl(frmMain).WorkingArea.Width - Me.Width,
                               Screen.FromControl(frmMain).WorkingArea.Y + Screen.FromControl(frmMain).WorkingArea.Height - Me.Height - 10)
            ' show fully
            Opacity = 1
            Me.Visible = True
            ' start fade effect
            startTime = Now
            Timer1.Enabled = True
        End If
        ' Returns False when the toast was suppressed because the app had focus, so the caller can
        ' still drop the message.
        Return tryToShow
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim _now As Date = Now
        Dim _diff As Double = _now.Subtract(startTime).TotalSeconds
        ' The timer ticks every 20 ms. After showTime, opacity drops 0.1 per tick, so the fade
        ' takes about 10 ticks (200 ms). The 10 second check ends it even if opacity never reaches
        ' 0.
        If _diff >= showTime Then
            ' after x seconds start to fade
            Opacity = Opacity - 0.1
            If Opacity <= 0 Or Now.Subtract(startTime).TotalSeconds >= 10 Then
                ' not visible or after 10 seconds end
                closeme()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opacity is set to 0 as well as hiding, and ShowNotification resets it to 1 before the next
    ''' show.
    ''' </summary>
    Private Sub closeme()
        Timer1.Enabled = False
        Opacity = 0
        Me.Visible = False
    End Sub

    Private Sub Notification_Click(sender As Object, e As EventArgs)
        closeme()
    End Sub

    ''' <summary>
    ''' Clicking either label or the left panel closes the toast early.
    ''' </summary>
    Private Sub frmNotification_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddHandler lblHeader.Click, AddressOf Notification_Click
        AddHandler lblBody.Click, AddressOf Notification_Click
        AddHandler lblFooter.Click, AddressOf Notification_Click
        AddHandler pnlLeft.Click, AddressOf Notification_Click
    End Sub

End Class
