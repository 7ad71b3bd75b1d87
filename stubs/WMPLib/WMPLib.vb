' Stands in for Interop.WMPLib (the Windows Media Player type library): the play states with their
' real values and the interfaces of the control's Ctlcontrols, settings and currentMedia objects.

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
    End Enum

    Public Interface IWMPControls
        Sub play()
        Sub pause()
        Sub [stop]()
        Property currentPosition As Double
        ReadOnly Property currentPositionString As String
    End Interface

    Public Interface IWMPSettings
        Property volume As Integer
        Property rate As Double
        Property mute As Boolean
        Property autoStart As Boolean
    End Interface

    ' A class rather than an interface, so that a file's Imports WMPLib.IWMPMedia binds.
    Public MustInherit Class IWMPMedia
        Public MustOverride ReadOnly Property name As String
        Public MustOverride ReadOnly Property sourceURL As String
        Public MustOverride ReadOnly Property duration As Double
        Public MustOverride ReadOnly Property durationString As String
    End Class

End Namespace
