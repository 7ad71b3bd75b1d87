''' <summary>
''' One page of the playlist page, built ahead by bgwPlaylist (g_PlaylistCache): the items' HTML and
''' the frame rates still to be read for its videos, keyed by video ID.
''' </summary>
Public Class playlistCacheObject
    Public _pageData As System.Text.StringBuilder
    Public _g_videoFPSDict As Dictionary(Of String, videoFPSObject)
End Class
