''' <summary>
''' State of the video library page (g_videoDisplayObject): the current page and page count, the
''' next page built ahead for continuous scrolling, and copies of the display settings that
''' doInitGlobalVideoSettings takes from frmSettings before a page is built.
''' </summary>
Public Class videoDisplayObject
    Public page As Integer = 1
    Public totalpages As Integer = 0
    ''' <summary>ID of the last video written to the page, -1 before any.</summary>
    Public lastPageID As Integer = -1
    ''' <summary>The next page, built by bgwLoadVideoPage while the current one is shown.</summary>
    Public nextVideoPageHTML As New System.Text.StringBuilder
    Public hasValidCachePage As Boolean = False
    ''' <summary>Pages already built ahead, keyed by the page number.</summary>
    Public cachedPageColl As New Collection
    ''' <summary>A scroll to the next page came while that page was still being built.</summary>
    Public pendingScrollAction As Boolean = False
    ''' <summary>Next pages loaded by scrolling (doScrollMore).</summary>
    Public scrollmorepagecount As Integer = 0
    ''' <summary>The watch later list is shown.</summary>
    Public watchlater As Boolean = False
    Public thumbWidth As Integer = 160
    Public thumbHeight As Integer = 120
    Public chkAlwaysShowMediaExtension As Boolean = False
    ''' <summary>The title is shown instead of the file name where a video has one.</summary>
    Public displayVideoTitle As Boolean = False
    ''' <summary>Clip previews are shown on the thumbnails.</summary>
    Public chkClipOverlay As Boolean = True
    Public chkHighlightVideoNotFound As Boolean = False
    Public chkBypassPortraitVideoThumbnails As Boolean = False
    Public continueScroll As Boolean = False
    Public chkVideoPageCaching As Boolean = False
    Public chkGenerateThumbnailInVideoFolder As Boolean = False
    Public rbThumbDirCustom As Boolean = False
    Public txtThumbName As String = ""
    ''' <summary>Name pattern of thumbnails that already sit beside the videos ("" when not used).</summary>
    Public txtExistingThumb As String = ""
    Public bDontRemakeCustomThumbs As Boolean = False

    ''' <summary>Play state of the built-in player (a WMPLib.WMPPlayState value).</summary>
    Public ReadOnly Property getPlayState As Integer
        Get
            Return CInt(My.Forms.frmEmbeddedWMP.getPlayState)
        End Get
    End Property
End Class
