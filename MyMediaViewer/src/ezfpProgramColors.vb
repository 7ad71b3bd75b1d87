''' <summary>
''' The colours of the current theme (g_programColors). Every value is a hex colour without the
''' leading '#', e.g. "1b2838", because the code writes "#" in front of it; cRatingColor alone is
''' "hue:saturation:lightness" for the rating star. A new instance holds the "ezfp ambiance"
''' palette, the theme used while no other has been chosen (the auto theme is derived from the
''' same palette); configuration rows and themes overwrite it.
''' </summary>
Public Class ezfpProgramColors
    Public cPageHighlight As String = "3a567f"
    Public cPageHighlightForecolor As String = "ffffff"
    Public cPageBackcolor As String = "1b2838"
    Public cMovieListRowSelected As String = "3a567f"
    Public cMovieListRowSelectedForecolor As String = "ffffff"
    Public cMovieListRowHighlight As String = "1b2838"
    Public cMovieListRowHighlightForecolor As String = "aab7c8"
    Public cPageHdrBackcolor As String = "1f2127"
    Public cPageHdrSelected As String = "ffffff"
    Public cPageHdrForecolor As String = "cbcbcb"
    Public cMainBackcolor As String = "000c1a"
    Public cMainForecolor As String = "000000"
    Public cStatusBackcolor As String = "000000"
    Public cStatusForecolor As String = "ffffff"
    Public cRatingColor As String = "180:100:100"
    Public cPageFontColor As String = "aab7c8"
    Public cPageLinkFontColor As String = "ffffff"
    Public cThumbnailBorderColor As String = "446a9e"
    Public cMovieListRow As String = "1b2838"
    Public cMovieListRowForecolor As String = "aab7c8"
    Public cDropShadow As String = "7c7c7c"
    Public cMenuBackcolor As String = "1f2127"
    Public cMenuForecolor As String = "cbcbcb"
    Public cImageColor As String = "576d90"
    Public cMediaDetailsLabel As String = "aab7c8"
    Public cLightboxHighlightForeColor As String = "F9AB2D"
End Class
