''' <summary>
''' A video thumbnail to be scaled into the page cache (g_videoThumbnailDict): thumbname is the
''' full-size thumbnail (width x height), newthumbname the vcache copy at twidth x theight; idx is
''' the row on the page.
''' </summary>
Public Class videoThumbnailObject
    Public movieID As String = ""
    Public videoname As String = ""
    Public thumbname As String = ""
    Public newthumbname As String = ""
    Public completed As Boolean
    Public idx As Integer
    Public width As Integer
    Public height As Integer
    Public twidth As Integer
    Public theight As Integer
End Class
