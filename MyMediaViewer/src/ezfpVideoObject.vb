''' <summary>
''' One entry of the clip and playlist pages (g_ezfpVideoObject): a whole video, or a clip of it
''' when isclip is set. clipname stays Nothing for a whole video.
''' </summary>
Public Class ezfpVideoObject
    Public videoid As Integer
    ''' <summary>Full path and name of the video file.</summary>
    Public videoname As String
    Public checksum As String
    Public isclip As Boolean
    Public clipid As Integer
    Public clipname As String
    ''' <summary>Clip start and end in seconds.</summary>
    Public starttime As Integer
    Public endtime As Integer
    Public thumbname As String
    ''' <summary>ID of the videoplaylists row, -1 outside a playlist.</summary>
    Public playlistid As Integer
    Public selected As Boolean
End Class
