''' <summary>A video of the clip search (g_VideoClipSearchParams): its checksum and ID.</summary>
Public Class videoClipParams
    Public checksum As String = ""
    Public ID As Integer = -1
End Class
