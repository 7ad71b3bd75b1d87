''' <summary>
''' Selectors of the video download sites (p(0) to p(22), scripts and XPaths) and which sites may be
''' used, from the configuration service (module1.initWebsiteSelectors).
''' </summary>
Public Class downloadVideoSelectors
    Public p(22) As String
    Public allowDownloadVideo As Boolean = True
    Public allowIAFD As Boolean = False
    Public allowIMDB As Boolean = False
    Public allowADVD As Boolean = False
End Class
