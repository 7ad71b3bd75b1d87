Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Asks for a picture page (doGenerateImagePage's arguments). The page is built on the next
    ''' tmrNavImages tick (key 20); a history or recent-search replay, a sort and a list-only
    ''' refresh build it at once. bypassPleaseWait keeps the status text as the caller set it.
    ''' </summary>
    Public Sub doRaiseImagePageEvent(ByVal path As String, ByVal page As Integer, Optional ByVal loadmore As Boolean = False, Optional ByVal forceRefresh As Boolean = False, Optional ByVal loadmoreType As Integer = 0, Optional ByVal tPictureCount As Integer = -1, Optional ByVal genthumbsonly As Boolean = False, Optional ByVal refreshTblPicturesOnly As Boolean = False, Optional ByVal isSortEvent As Boolean = False, Optional ByVal bypassPleaseWait As Boolean = False)
        If IsNothing(path) Then path = ""
        If gIsNavigationHistoryEvent Or gIsNavigationRecentSearchEvent Or gEZFP_TestJQErrorEnabled Or refreshTblPicturesOnly Or isSortEvent Then
            doGenerateImagePage(path, page, loadmore, forceRefresh, loadmoreType, tPictureCount, genthumbsonly, refreshTblPicturesOnly, isSortEvent)
            Exit Sub
        End If
        ezfpImageNavigationData.path = path
        ezfpImageNavigationData.page = page
        ezfpImageNavigationData.loadmore = loadmore
        ezfpImageNavigationData.forceRefresh = forceRefresh
        ezfpImageNavigationData.loadmoreType = loadmoreType
        ezfpImageNavigationData.tPictureCount = tPictureCount
        ezfpImageNavigationData.genthumbsonly = genthumbsonly
        ezfpImageNavigationData.key = 20
        EZFPBypassTimerPleaseWait = bypassPleaseWait
        tmrNavImages.Enabled = True
    End Sub

    ''' <summary>
    ''' Page link of the picture page (window.external): shows that page of the pictures listed.
    ''' </summary>
    Public Sub doNavigateImagePage(ByVal page As Integer)
        If page <= 0 Then page = 1
        addImageSearchPageToHistory(page)
        doRaiseImagePageEvent("", page)
    End Sub

    ''' <summary>
    ''' Refresh link of the picture page (window.external): the folder shown is scanned again.
    ''' </summary>
    Public Sub doRefreshImages()
        brefreshPicsPage = True
        ezfpImageNavigationData.key = If(IsNothing(navData.key) OrElse navData.key.Length = 0, 1, 3)
        tmrNavImages.Enabled = True
    End Sub

    ''' <summary>
    ''' Pictures were changed in the viewer (saved, deleted): the picture page is read again.
    ''' </summary>
    Public Sub doRefreshImagesInFolder()
        rebuildPicturePage(-1, True)
    End Sub

End Class
