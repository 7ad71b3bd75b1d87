Imports System.Text

''' <summary>
''' Display state of the picture page (g_imageDisplayObject): the settings read when a page is
''' started (doInitGlobalImageSettings), the position while it is rendered and the next page
''' prepared in the background (bgwLoadImagePage).
''' </summary>
Public Class ezfpImageDisplayObject
    ''' <summary>
    ''' Pictures per page: the Isotope items per page, or columns x rows of the table layout.
    ''' </summary>
    Public thperpage As Integer = 20
    ''' <summary>
    ''' Columns of the table layout.
    ''' </summary>
    Public tCol As Integer = 5
    ''' <summary>
    ''' Thumbnail size as a factor (1 = 100%).
    ''' </summary>
    Public tSize As Double = 1.0
    ''' <summary>
    ''' Smallest width in pixels of the details block under a thumbnail.
    ''' </summary>
    Public advinfowidth As Integer = 180
    ''' <summary>
    ''' Index in tblPictures of the picture being rendered.
    ''' </summary>
    Public mPosition As Integer = 0
    ''' <summary>
    ''' ID of the last picture rendered, -1 before the first.
    ''' </summary>
    Public lastPageID As Integer = -1
    Public totalpicsloaded As Integer = 0
    ''' <summary>
    ''' Page last rendered and the number of pages, for the page cached in the background.
    ''' </summary>
    Public page As Integer = 1
    Public totalpages As Integer = 0
    Public nextImagePageHTML As New StringBuilder
    Public hasValidCachePage As Boolean = False
    Public pendingScrollAction As Boolean = False
    ''' <summary>
    ''' Pages appended by scrolling since the last full page load.
    ''' </summary>
    Public scrollpagecnt As Integer = 0
    Public continueScroll As Boolean = False
    Public chkImagePageCaching As Boolean = False
    Public chkAlwaysShowMediaExtension As Boolean = False
    Public chkNoGifAnimations As Boolean = False
    Public chkForcePicDimensions As Boolean = False
End Class
