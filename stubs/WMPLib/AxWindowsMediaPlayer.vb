' Stands in for AxInterop.WMPLib (the Windows Media Player ActiveX control as hosted by Windows
' Forms). AxWindowsMediaPlayer is a plain panel that shows the name of the media and where it is; it
' keeps the URL, play state, position, volume, rate and mute as the control does, lets the position
' run with the clock at the playback rate while playing and raises PlayStateChange (asynchronously,
' as the control's events arrive) on every change of state. It decodes nothing; the duration is read
' from the file with ffprobe.

Imports System.Diagnostics
Imports System.IO
Imports WMPLib

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_ClickEvent
        Public nButton As Short
        Public nShiftState As Short
        Public fX As Integer
        Public fY As Integer
        Public Sub New(ByVal nButton As Short, ByVal nShiftState As Short, ByVal fX As Integer, ByVal fY As Integer)
            Me.nButton = nButton
            Me.nShiftState = nShiftState
            Me.fX = fX
            Me.fY = fY
        End Sub
    End Class

    Public Class _WMPOCXEvents_DoubleClickEvent
        Inherits _WMPOCXEvents_ClickEvent
        Public Sub New(ByVal nButton As Short, ByVal nShiftState As Short, ByVal fX As Integer, ByVal fY As Integer)
            MyBase.New(nButton, nShiftState, fX, fY)
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
    Public Delegate Sub _WMPOCXEvents_ClickEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_ClickEvent)
    Public Delegate Sub _WMPOCXEvents_DoubleClickEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_DoubleClickEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Panel

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        Public Event ClickEvent As _WMPOCXEvents_ClickEventHandler
        Public Event DoubleClickEvent As _WMPOCXEvents_DoubleClickEventHandler

        Private _url As String = ""
        Private _state As WMPPlayState = WMPPlayState.wmppsUndefined
        Private _media As PlayerMedia = Nothing
        Private ReadOnly _controls As PlayerControls
        Private ReadOnly _settings As New PlayerSettings
        ' Position at the last start, pause or seek; while playing the clock adds the time since.
        Private _basePosition As Double = 0
        Private ReadOnly _clock As New Stopwatch
        Private WithEvents _tick As New Timer With {.Interval = 250}

        Public Property stretchToFit As Boolean = False
        Public Property uiMode As String = "full"
        Public Property enableContextMenu As Boolean = True
        Public Property fullScreen As Boolean = False

        Public Sub New()
            _controls = New PlayerControls(Me)
            AddHandler _settings.RateChanging, AddressOf rebase
            Me.BackColor = Color.Black
            Me.ForeColor = Color.White
            Me.DoubleBuffered = True
        End Sub

        Public Property URL As String
            Get
                Return _url
            End Get
            Set(value As String)
                _clock.Reset()
                _basePosition = 0
                _url = If(value, "")
                ' Without media the control has no state.
                If _url.Length = 0 Then
                    _media = Nothing
                    setState(WMPPlayState.wmppsUndefined)
                    Exit Property
                End If
                _media = New PlayerMedia(_url)
                setState(WMPPlayState.wmppsTransitioning)
                ' A file that is not there is not opened: the control stays ready without playing.
                If _media.exists AndAlso _settings.autoStart Then
                    doPlay()
                Else
                    setState(WMPPlayState.wmppsReady)
                End If
            End Set
        End Property

        Public ReadOnly Property Ctlcontrols As IWMPControls
            Get
                Return _controls
            End Get
        End Property

        Public ReadOnly Property settings As IWMPSettings
            Get
                Return _settings
            End Get
        End Property

        Public ReadOnly Property currentMedia As IWMPMedia
            Get
                Return _media
            End Get
        End Property

        Public ReadOnly Property playState As WMPPlayState
            Get
                Return _state
            End Get
        End Property

        Private Function getPosition() As Double
            Dim p As Double = _basePosition
            If _state = WMPPlayState.wmppsPlaying Then p += _clock.Elapsed.TotalSeconds * _settings.rate
            If Not IsNothing(_media) AndAlso _media.duration > 0 AndAlso p > _media.duration Then p = _media.duration
            Return Math.Max(p, 0)
        End Function

        Private Sub setPosition(ByVal value As Double)
            If IsNothing(_media) Then Exit Sub
            If _media.duration > 0 AndAlso value > _media.duration Then value = _media.duration
            _basePosition = Math.Max(value, 0)
            If _state = WMPPlayState.wmppsPlaying Then _clock.Restart()
            Me.Invalidate()
        End Sub

        ' A change of rate takes effect from the current position on.
        Private Sub rebase()
            _basePosition = getPosition()
            If _state = WMPPlayState.wmppsPlaying Then _clock.Restart()
        End Sub

        Private Sub doPlay()
            If IsNothing(_media) OrElse Not _media.exists OrElse _state = WMPPlayState.wmppsPlaying Then Exit Sub
            If _media.duration > 0 AndAlso _basePosition >= _media.duration Then _basePosition = 0
            _clock.Restart()
            _tick.Enabled = True
            setState(WMPPlayState.wmppsPlaying)
        End Sub

        Private Sub doPause()
            If _state <> WMPPlayState.wmppsPlaying Then Exit Sub
            _basePosition = getPosition()
            _clock.Reset()
            setState(WMPPlayState.wmppsPaused)
        End Sub

        Private Sub doStop()
            If IsNothing(_media) Then Exit Sub
            _clock.Reset()
            _basePosition = 0
            setState(WMPPlayState.wmppsStopped)
        End Sub

        Private Sub setState(ByVal newState As WMPPlayState)
            _state = newState
            If newState <> WMPPlayState.wmppsPlaying Then _tick.Enabled = False
            Me.Invalidate()
            Dim e As New _WMPOCXEvents_PlayStateChangeEvent(newState)
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.BeginInvoke(New Action(Sub() RaiseEvent PlayStateChange(Me, e)))
            Else
                RaiseEvent PlayStateChange(Me, e)
            End If
        End Sub

        ' At the end of the media the control reports MediaEnded and then Stopped at the start.
        Private Sub _tick_Tick(sender As Object, e As EventArgs) Handles _tick.Tick
            If _state <> WMPPlayState.wmppsPlaying Then Exit Sub
            If Not IsNothing(_media) AndAlso _media.duration > 0 AndAlso getPosition() >= _media.duration Then
                _clock.Reset()
                _basePosition = 0
                setState(WMPPlayState.wmppsMediaEnded)
                setState(WMPPlayState.wmppsStopped)
            Else
                Me.Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If IsNothing(_media) Then Exit Sub
            Dim text As String = _media.name
            If _media.exists Then
                text &= vbCrLf & _controls.currentPositionString & If(_media.duration > 0, " / " & _media.durationString, "")
            End If
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Using b As New SolidBrush(Me.ForeColor)
                    e.Graphics.DrawString(text, Me.Font, b, Me.ClientRectangle, sf)
                End Using
            End Using
        End Sub

        Private Shared Function getButton(ByVal b As MouseButtons) As Short
            Select Case b
                Case MouseButtons.Left : Return 1
                Case MouseButtons.Right : Return 2
                Case MouseButtons.Middle : Return 4
            End Select
            Return 0
        End Function

        Private Shared Function getShiftState() As Short
            Dim s As Short = 0
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then s += 1
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then s += 2
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then s += 4
            Return s
        End Function

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            RaiseEvent ClickEvent(Me, New _WMPOCXEvents_ClickEvent(getButton(e.Button), getShiftState(), e.X, e.Y))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            RaiseEvent DoubleClickEvent(Me, New _WMPOCXEvents_DoubleClickEvent(getButton(e.Button), getShiftState(), e.X, e.Y))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tick.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ' Times as the control writes them: "01:05", or "1:02:03" from an hour on.
        Friend Shared Function formatTime(ByVal seconds As Double) As String
            Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Floor(Math.Max(seconds, 0)))
            If t.TotalHours >= 1 Then Return CInt(Math.Floor(t.TotalHours)) & ":" & t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00")
            Return t.Minutes.ToString("00") & ":" & t.Seconds.ToString("00")
        End Function

        Private Class PlayerControls
            Implements IWMPControls
            Private ReadOnly _player As AxWindowsMediaPlayer
            Public Sub New(ByVal player As AxWindowsMediaPlayer)
                _player = player
            End Sub
            Public Sub play() Implements IWMPControls.play
                _player.doPlay()
            End Sub
            Public Sub pause() Implements IWMPControls.pause
                _player.doPause()
            End Sub
            Public Sub [stop]() Implements IWMPControls.stop
                _player.doStop()
            End Sub
            Public Property currentPosition As Double Implements IWMPControls.currentPosition
                Get
                    Return _player.getPosition()
                End Get
                Set(value As Double)
                    _player.setPosition(value)
                End Set
            End Property
            Public ReadOnly Property currentPositionString As String Implements IWMPControls.currentPositionString
                Get
                    If IsNothing(_player._media) Then Return ""
                    Return formatTime(_player.getPosition())
                End Get
            End Property
        End Class

        Private Class PlayerSettings
            Implements IWMPSettings
            Private _volume As Integer = 50
            Private _rate As Double = 1.0
            Public Event RateChanging()
            Public Property volume As Integer Implements IWMPSettings.volume
                Get
                    Return _volume
                End Get
                Set(value As Integer)
                    _volume = Math.Min(Math.Max(value, 0), 100)
                End Set
            End Property
            Public Property rate As Double Implements IWMPSettings.rate
                Get
                    Return _rate
                End Get
                Set(value As Double)
                    If value <= 0 Then Exit Property
                    RaiseEvent RateChanging()
                    _rate = value
                End Set
            End Property
            Public Property mute As Boolean = False Implements IWMPSettings.mute
            Public Property autoStart As Boolean = True Implements IWMPSettings.autoStart
        End Class

        Private Class PlayerMedia
            Inherits IWMPMedia
            Private ReadOnly _url As String
            Private ReadOnly _duration As Double = 0
            Public ReadOnly exists As Boolean

            Public Sub New(ByVal url As String)
                _url = url
                Dim localPath As String = url
                If Path.DirectorySeparatorChar = "/"c Then localPath = url.Replace("\"c, "/"c)
                exists = url.Contains("://") OrElse File.Exists(localPath)
                If exists Then _duration = readDuration(localPath)
            End Sub

            ' ffprobe prints the container's duration in seconds; 0 when it cannot tell.
            Private Shared Function readDuration(ByVal file As String) As Double
                Try
                    Dim psi As New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration -of default=noprint_wrappers=1:nokey=1 """ & file & """")
                    psi.UseShellExecute = False
                    psi.RedirectStandardOutput = True
                    psi.RedirectStandardError = True
                    psi.CreateNoWindow = True
                    Using p As Process = Process.Start(psi)
                        Dim output As String = p.StandardOutput.ReadToEnd()
                        p.WaitForExit(10000)
                        Dim d As Double
                        If Double.TryParse(output.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
                    End Using
                Catch ex As Exception
                End Try
                Return 0
            End Function

            Public Overrides ReadOnly Property name As String
                Get
                    Return Path.GetFileNameWithoutExtension(_url.Replace("\"c, "/"c))
                End Get
            End Property
            Public Overrides ReadOnly Property sourceURL As String
                Get
                    Return _url
                End Get
            End Property
            Public Overrides ReadOnly Property duration As Double
                Get
                    Return _duration
                End Get
            End Property
            Public Overrides ReadOnly Property durationString As String
                Get
                    Return If(_duration > 0, formatTime(_duration), "")
                End Get
            End Property
        End Class

    End Class

End Namespace
