''' <summary>
''' State of a video download from a web page (frmMain.doDownloadVideoFromURL and bgwDownloadVideo).
''' </summary>
Public Class downloadVideoParams
    ''' <summary>Address of the page the video is on.</summary>
    Public url As String = ""
    ''' <summary>Address of the video file found.</summary>
    Public href As String = ""
    Public description As String = ""
    Public ext As String = ""
    Public filesizetext As String = ""
    Public msg As String = ""
    Public errormsg As String = ""
    ''' <summary>File the video was saved to.</summary>
    Public localfile As String = ""
    Public savetofolder As String = ""
    ''' <summary>Step reached; 99 error, 1000/1001 other services, 9999 downloads not allowed.</summary>
    Public processcode As Integer = 0
    ''' <summary>Seconds to wait for the conversion page.</summary>
    Public timeout As Integer = 20
    Public bypassprompt As Boolean = False
End Class
