Partial Public Module module2

    ''' <summary>
    ''' What the page scripts and the snap window call on a window: frmMain implements all of it,
    ''' the managed container forms hand the library calls on to frmMain.
    ''' </summary>
    Public Interface FormSnapToggleFullScreen
        Sub doToggleFullScreen()
        Sub initFormProps()
        Sub saveFormProps()
        Sub doFindVidInaccessible()
        Sub toggleDetailsField(ByVal typ As Integer, ByVal field As String)
        Sub toggleGridField(ByVal typ As Integer, ByVal field As String)
        Sub doGenerateBackgroundVideoPreview(position As Integer, id As String)
        Sub showSearchOptions(ByVal i As Integer, ByVal ismodal As Boolean)
        Sub doImageFilter(ByVal cmd As Integer)
        Sub doGotoImagePage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1)
        Sub doGotoVideoPage(ByVal currentpage As Integer, ByVal totalpages As Integer, ByVal cmd As Integer, Optional ByVal idx As Integer = -1)
        Sub doRefreshMediaContent(ByVal typ As Integer)
        Sub doMovieNavigate(ByVal cmd As Integer, Optional ByVal navigate As String = "")
        Sub doShowHelp(ByVal tipid As Integer)
        Sub doHomePictures()
        Sub doShowTagImage(ByVal VideoTags As Integer, ByVal itm As Integer, ByVal tpath As String)
        Sub doHideTagImage()
        Sub doNavMediaItemByID(ByVal ID As Integer)
        Sub doFolderNodeSubfolders()
        Sub picturegrid_doUpdateData(ByVal id As Integer, ByVal columnName As String, ByVal columnValue As String, Optional ByVal bypassWebUpdate As Boolean = False)
        Sub picturegrid_doToggleRowSelection(idx As Integer, selected As Boolean, Optional ByVal toggleit As Boolean = False, Optional ByVal scrollintoview As Boolean = True)
        Function picturegrid_doGetTitle(pfullpath As String, pfilename As String, pid As String, idx As Integer, Optional forceget As Boolean = False, Optional rawonly As Boolean = False, Optional bypassUIUpdate As Boolean = False) As String
        Function picturegrid_doGetTagInfo(pfullpath As String, pfilename As String, pid As String, idx As Integer, typ As Integer, Optional highlightpicture As Boolean = False, Optional bypassRecordUpdate As Boolean = False) As String
        Sub doLogFolderEvent(e As String)
        Sub doToggleTagPageBackground(mtype As Integer)
    End Interface

End Module
