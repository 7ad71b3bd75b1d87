''' <summary>
''' The "matching content" links in the page headers: after a search, the number of images that
''' match the video search (video... members, shown on the video page) and of videos that match the
''' picture search (image... members). cmd 0 repeats the search on the other media, 1 opens the
''' folder (doNavigateMediaContent). The has...Msg flags tell which count (tag or folder) set the
''' message, so the other one does not overwrite it.
''' </summary>
Public Class searchMatchingContentParams
    Public videoCmd As Integer
    Public videoFolder As String = ""
    Public videoMessage As String = ""
    Public videoClipMessage As String = ""
    Public imageCmd As Integer
    Public imageFolder As String = ""
    Public imageMessage As String = ""
    Public hasvideoTagMsg As Boolean
    Public hasvideoFolderMsg As Boolean
    Public hasimageTagMsg As Boolean
    Public hasimageFolderMsg As Boolean
    ''' <summary>Icons put in front of the messages (HTML).</summary>
    Public videoIcon As String = "<span class='glyphicon glyphicon-film' style='margin-right:5px;'></span>"
    Public imageIcon As String = "<span class='glyphicon glyphicon-picture' style='margin-right:5px;'></span>"
End Class
