''' <summary>
''' One scene of the video scenes page (g_ezfpVideoScenesMain, keyed by secs): videoscenes.id,
''' the video and the second the frame was taken at.
''' </summary>
Public Class ezfpVideoSceneParams
    Public sceneid As Integer
    Public videoid As Integer
    Public secs As Integer
End Class
