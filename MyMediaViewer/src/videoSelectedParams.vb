''' <summary>
''' A selected row of the video list (g_videoSelectedParams, keyed by the row index).
''' </summary>
Public Class videoSelectedParams
    Public ID As Integer
    ''' <summary>Row index in g_videoGridRows, -1 for a video that is not in the list.</summary>
    Public idx As Integer
    Public filename As String = ""
    Public fullpath As String = ""
    Public checksum As String = ""
    ''' <summary>Set once the row is highlighted on the page.</summary>
    Public highlighted As Boolean
End Class
