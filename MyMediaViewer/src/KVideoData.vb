''' <summary>
''' Site list and selectors of the second video download service (module1.initKVideoParams): p1 the
''' sites, p2 to p7 selectors, p8 to p12 the qualities in order, p13 title selectors by site, p14 the
''' size selector.
''' </summary>
Public Class KVideoData
    Public p1 As String = ""
    Public p2 As String = ""
    Public p3 As String = ""
    Public p4 As String = ""
    Public p5 As String = ""
    Public p6 As String = ""
    Public p7 As String = ""
    Public p8 As String = ""
    Public p9 As String = ""
    Public p10 As String = ""
    Public p11 As String = ""
    Public p12 As String = ""
    Public p13 As String = ""
    Public p14 As String = ""
    Public allowDownloadVideo As Boolean = False
End Class
