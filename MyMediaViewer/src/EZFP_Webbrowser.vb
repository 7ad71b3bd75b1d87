' WebBrowser that applies a zoom level each time a document finishes loading. doSetMyWebZoom picks
' the level from one of four sources: the global EZFP_WEB_ZOOM, a percentage of that value, a DPI
' ratio, or getDPIElementValue. setMyZoom then checks allowZoom, which refuses zoom when
' gEZFP_NoZoom is set or the top-level form is named "frmMaxPic". It keeps a level within range
' and sends it as an optical zoom command through the ActiveX instance, but only when the level
' changed and the page is ready. execJSScript forwards scripts to module2.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class EZFP_Webbrowser
    Inherits WebBrowser


    Private _UseGlobalZoom As Boolean
    Private _CustomZoom As Integer
    Private _CustomZoomPercentage As Integer
    Private _CurrentZoom As Integer
    Private _UseCustomPercentageHighDPIOnly As Boolean

    Private _myForm As String = ""

    Public Sub New()
        ' _CurrentZoom starts at 0, and setMyZoom never sends a level below 1, so the first valid
        ' zoom always counts as a change and is applied.
        UseGlobalZoom = True
        CustomZoom = 100
        CustomZoomPercentage = 0
        _CurrentZoom = 0
        ' Mono's engine-less browser is set up here, before another browser's disposal can
        ' shut the engine down for every browser not yet navigated (Navigate then throws).
        Dim setup As Boolean = CanGoBack
    End Sub

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use custom zoom % only when dpi > 96.")> _
    Public Property UseCustomPercentageHighDPIOnly As Boolean
        Get
            Return _UseCustomPercentageHighDPIOnly
        End Get
        Set(value As Boolean)
            _UseCustomPercentageHighDPIOnly = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Use global zoom.")> _
    Public Property UseGlobalZoom As Boolean
        Get
            Return _UseGlobalZoom
        End Get
        Set(value As Boolean)
            _UseGlobalZoom = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Custom zoom.")> _
    Public Property CustomZoom As Integer
        Get
            Return _CustomZoom
        End Get
        Set(value As Integer)
            _CustomZoom = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Behavior")> _
    <Description("Custom zoom percentage of Global.")> _
    Public Property CustomZoomPercentage As Integer
        Get
            Return _CustomZoomPercentage
        End Get
        Set(value As Integer)
            _CustomZoomPercentage = value
        End Set
    End Property

    Protected Overrides Sub OnDocumentCompleted(ByVal e As WebBrowserDocumentCompletedEventArgs)
        ' Zoom is applied before the base call raises DocumentCompleted, so subscribers see the
        ' page already zoomed.
        doSetMyWebZoom()
        MyBase.OnDocumentCompleted(e)

    End Sub

    Private Function allowZoom() As Boolean
        If gEZFP_NoZoom Then Return False
        ' The top-level form's name is looked up once and cached, so a browser moved to another
        ' form later keeps its first answer.
        If _myForm = "" Then
            _myForm = UltimateParent(Me).Name
        End If

        Select Case _myForm
            Case "frmMaxPic"
                Return False
            Case Else
                Return True
        End Select
    End Function

    Private Sub setMyZoom(ByVal _zoom As Integer)
        If allowZoom() Then
            ' Out-of-range levels fall back to 100 rather than being clamped: 250 becomes 100, not
            ' 200.
            If _zoom <= 0 Or _zoom > 200 Then
                _zoom = 100
            End If
            Try
                ' _CurrentZoom is updated before ExecWB, so a call that throws is not retried for
                ' the same level. All errors are swallowed.
                If _CurrentZoom <> _zoom AndAlso Not IsNothing(Document) AndAlso Me.ReadyState = WebBrowserReadyState.Complete Then
                    _CurrentZoom = _zoom
                    ActiveXInstance.ExecWB(module2.Exec.OLECMDID_OPTICAL_ZOOM, execOpt.OLECMDEXECOPT_DONTPROMPTUSER, _zoom, IntPtr.Zero)
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Runs a script in this browser's page (module2.execJSScript).
    ''' </summary>
    Public Sub execJSScript(ByVal script As String, Optional ByVal noErrorHandling As Boolean = False)
        module2.execJSScript(Me, script, noErrorHandling)
    End Sub

    Public Sub doSetMyWebZoom()
        Try

            ' With global zoom off, a percentage scales the global level: a global 120 with a
            ' percentage of 50 gives CInt(120 * 0.5) = 60. A percentage of 0 or less uses
            ' getDPIElementValue(2, 100, "") instead. Any exception leaves the zoom unchanged.
            Select Case _UseGlobalZoom
                Case True
                    setMyZoom(EZFP_WEB_ZOOM)
                Case Else
                    If _CustomZoomPercentage > 0 Then
                        If _UseCustomPercentageHighDPIOnly = True AndAlso EZFP_DPI <= 96 Then
                            ' With this flag set and a DPI of 96 or less, the percentage is
                            ' ignored and the zoom follows the DPI. For example, 96 dpi gives 100.
                            setMyZoom(CInt(EZFP_DPI / 96 * 100))
                        Else
                            setMyZoom(CInt(EZFP_WEB_ZOOM * (_CustomZoomPercentage / 100)))
                        End If
                    Else
                        setMyZoom(CInt(getDPIElementValue(2, 100, "")))
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub


End Class
