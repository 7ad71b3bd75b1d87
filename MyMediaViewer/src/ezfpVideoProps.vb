''' <summary>
''' Details of a video on the page that bgwVideoProps reads in the background (g_ezfpVideoProps,
''' keyed by the row position): tags, cast, playlists, frame rate and clip previews as HTML.
''' </summary>
Public Class ezfpVideoProps
    Public vID As Integer
    Public position As Integer
    Public ptags As String = ""
    Public cast As String = ""
    Public pplaylists As String = ""
    Public pfps As String = ""
    Public ppreviewimgs As String = ""
    Public watchlater As Boolean
    Public processed As Boolean
End Class
