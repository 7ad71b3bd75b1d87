''' <summary>
''' A row of videosettings: the mplayer demuxer, video and audio codec for one file (itype "f") or
''' one extension (itype "e"); media is the file or the extension (".avi").
''' </summary>
Public Class advancedMediaSettings
    Public media As String = ""
    Public itype As String = ""
    Public demuxer As String = ""
    Public video As String = ""
    Public audio As String = ""
End Class
