''' <summary>
''' A video whose thumbnail sheet is to be made: the on-demand queue (ezfpVideoThumbnailObj) and
''' the argument of frmMakeVidThumbs' workers. The sheet is written to thumbPath &amp; thumbName;
''' idx is the row of the video in frmMakeVidThumbs' queue.
''' </summary>
Public Class movieThumbObject
    Public ID As Integer
    Public idx As Integer
    Public movieName As String = ""
    Public thumbPath As String = ""
    Public thumbName As String = ""
    Public processed As Boolean
    Public updateSingle As Boolean
    Public useMPC As Boolean
    Public suppressMsg As Boolean
    Public onlyifNeeded As Boolean
    Public highRes As Boolean
End Class
