''' <summary>
''' Holds the settings and progress state for one video scene job on top of Process. The settings
''' are the video's ID, name and pixel size, its orientation, the thumbnail width, the output
''' folder, the duration and interval, and a fast-mode switch. The progress fields are
''' currentPosition, idx, IsBusy and IsComplete. The class only stores these values through plain
''' properties and starts or computes nothing itself, so each field keeps its default (0, False or
''' Nothing) until a caller sets it. Cancellation is cooperative: CancelAsync raises a flag and does
''' not stop or kill the process.
''' </summary>
Public Class EZFPVideoSceneProcess
    Inherits Process

    ''' <summary>
    ''' Set by CancelAsync and never cleared in this class, so a caller that reuses the object must
    ''' reset cancelled before the next run.
    ''' </summary>
    Private _cancelled As Boolean
    ''' <summary>
    ''' IsBusy and IsComplete are independent flags, and nothing here keeps them consistent with
    ''' each other.
    ''' </summary>
    Private _IsBusy As Boolean
    Private _outputFolder As String
    Private _videoName As String
    Private _videoID As Integer
    Private _FastVideoSceneGenerator As Boolean
    ''' <summary>
    ''' duration and interval have no unit or range check here, and interval is not compared with
    ''' zero or with duration.
    ''' </summary>
    Private _duration As Integer
    Private _interval As Integer
    Private _IsComplete As Boolean
    Private _currentPosition As Integer
    Private _videowidth As Integer
    Private _videoheight As Integer
    Private _thumbwidth As Integer
    Private _idx As Integer
    Private _isPortrait As Boolean

    Public Property isPortrait() As Boolean
        Get
            Return _isPortrait
        End Get
        Set(ByVal value As Boolean)
            _isPortrait = value
        End Set
    End Property

    Public Property idx() As Integer
        Get
            Return _idx
        End Get
        Set(ByVal value As Integer)
            _idx = value
        End Set
    End Property

    Public Property thumbwidth() As Integer
        Get
            Return _thumbwidth
        End Get
        Set(ByVal value As Integer)
            _thumbwidth = value
        End Set
    End Property

    Public Property videowidth() As Integer
        Get
            Return _videowidth
        End Get
        Set(ByVal value As Integer)
            _videowidth = value
        End Set
    End Property

    Public Property videoheight() As Integer
        Get
            Return _videoheight
        End Get
        Set(ByVal value As Integer)
            _videoheight = value
        End Set
    End Property

    Public Property videoName() As String
        Get
            Return _videoName
        End Get
        Set(ByVal value As String)
            _videoName = value
        End Set
    End Property

    Public Property videoID() As Integer
        Get
            Return _videoID
        End Get
        Set(ByVal value As Integer)
            _videoID = value
        End Set
    End Property

    Public Property currentPosition() As Integer
        Get
            Return _currentPosition
        End Get
        Set(ByVal value As Integer)
            _currentPosition = value
        End Set
    End Property

    Public Property IsComplete() As Boolean
        Get
            Return _IsComplete
        End Get
        Set(ByVal value As Boolean)
            _IsComplete = value
        End Set
    End Property

    Public Property interval() As Integer
        Get
            Return _interval
        End Get
        Set(ByVal value As Integer)
            _interval = value
        End Set
    End Property

    Public Property duration() As Integer
        Get
            Return _duration
        End Get
        Set(ByVal value As Integer)
            _duration = value
        End Set
    End Property

    Public Property cancelled() As Boolean
        Get
            Return _cancelled
        End Get
        Set(ByVal value As Boolean)
            _cancelled = value
        End Set
    End Property

    Public Property IsBusy() As Boolean
        Get
            Return _IsBusy
        End Get
        Set(ByVal value As Boolean)
            _IsBusy = value
        End Set
    End Property

    Public Property outputFolder() As String
        Get
            Return _outputFolder
        End Get
        Set(ByVal value As String)
            _outputFolder = value
        End Set
    End Property

    Public Property FastVideoSceneGenerator() As Boolean
        Get
            Return _FastVideoSceneGenerator
        End Get
        Set(ByVal value As Boolean)
            _FastVideoSceneGenerator = value
        End Set
    End Property

    Public Sub CancelAsync()
        ' Only the flag changes; any actual stop depends on code that checks cancelled.
        cancelled = True
    End Sub

End Class
