''' <summary>
''' A slideshow request (g_slideshowParams, and g_picslideshowParams for the page's "slideshow"
''' link): cmd picks the pictures (doSlideshow's cases, e.g. 3 categories, 5 a saved slideshow,
''' 7 a category, 10 a folder and its subfolders), mdata, category and fpath say which, totalcnt is
''' a known count (0 = query it) and mcmd 1 marks a multi-folder entry.
''' </summary>
Public Class slideshowParams
    Public cmd As Integer = 0
    Public mdata As String = ""
    Public category As String = ""
    Public fpath As String = ""
    Public totalcnt As Integer = 0
    Public mcmd As Integer = 0
    ''' <summary>
    ''' True when the slideshow shows the pictures of the current picture page.
    ''' </summary>
    Public useimagefilter As Boolean = False
End Class
