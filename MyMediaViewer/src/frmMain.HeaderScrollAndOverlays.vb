' Supports the main form's media views by reporting which video view is showing, choosing a tag
' owner type from the current page, acting on the first selected video and emitting HTML and
' JavaScript fragments for the page header. The fragment builders append to a StringBuilder owned
' by the caller, which assembles the page. Several of them write nothing when IEVersion is below a
' set level. The video view checks read shared form state: mediaType, iVideoPage, bShowingPlaylist
' and bShowingVideoClips.
Imports Ionic.Zip
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Text
Imports WMPLib

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Public Function isShowingVideoLightBox() As Boolean
        isShowingVideoLightBox = False
        ' The page script is evaluated only after the other checks pass, so no script runs unless
        ' the plain video list is showing.
        If mediaType = mediaTypes.movies AndAlso iVideoPage = 2 AndAlso Not bShowingPlaylist And Not bShowingVideoClips AndAlso WebBrowser1.Document?.InvokeScript("eval", {"isLightBoxOpen();"}) = 1 Then
            isShowingVideoLightBox = True
        End If
    End Function

    ''' <summary>
    ''' An ownerType of -1 means the type is derived from the current view. For example, movies with
    ''' no playlist or clips shown and iVideoPage = 1 gives FAKEVIDEOCLIP. If no case matches, -1 is
    ''' passed on unchanged.
    ''' </summary>
    Private Sub AddNewTagToMediaWrapper(Optional ByVal ownerType As Integer = -1)
        If ownerType = -1 Then
            Select Case mediaType
                Case mediaTypes.movies
                    If bShowingPlaylist Then
                        ownerType = ownerTypes.VIDEOPLAYLIST
                    ElseIf bShowingVideoClips Then
                        ownerType = ownerTypes.VIDEOCLIP
                    Else
                        Select Case iVideoPage
                            Case 0 'playlists
                                ownerType = ownerTypes.FAKEPLAYLIST
                            Case 1 'clips
                                ownerType = ownerTypes.FAKEVIDEOCLIP
                            Case 2 'videos
                                ownerType = ownerTypes.VIDEO
                        End Select
                    End If
                Case mediaTypes.pictures
                    Select Case iImagePage
                        Case IMAGE_PAGE_CATEGORIES 'albums
                            ownerType = ownerTypes.FAKEALBUM
                        Case IMAGE_PAGE_FOLDERS 'groups of album
                            ownerType = ownerTypes.FAKEALBUMGROUP
                        Case IMAGE_PAGE_IMAGES
                            ownerType = ownerTypes.IMAGE
                    End Select
            End Select
        End If
        doAddNewTagToMedia(ownerType)
    End Sub

    Private Function isViewingVideos() As Boolean
        ' This is the same view test as the lightbox check, without asking the page.
        If iVideoPage = 2 And Not bShowingVideoClips And Not bShowingPlaylist Then
            isViewingVideos = True
        Else
            isViewingVideos = False
        End If
    End Function

    Private Sub tmrRefreshMovies_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefreshMovies.Tick
        ' Disabling the timer first makes each enabling trigger a single refresh.
        tmrRefreshMovies.Enabled = False
        refreshNewMovies(False, Nothing, "", False)
    End Sub


    Private Sub ShowFullscreenThumbnailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFullscreenThumbnailToolStripMenuItem.Click
        showMovieThumbnail()
    End Sub

   
    Private Sub openMovieInFolder()
        If videogrid_getSelectedGridRowsCount() > 0 Then
            ' The /select switch opens the folder with the file highlighted. Only the first
            ' selected entry is used, and fullpath and filename are joined with no separator
            ' added. The quotes keep paths with spaces intact.
            Process.Start("explorer.exe", "/select,""" & g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename & """")

        End If
    End Sub

    Private Sub showMovieThumbnail()
        If videogrid_getSelectedGridRowsCount() > 0 Then
            viewVideoThumbnail(g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename, g_videoSelectedParams.Values(0).ID, False, False, False)
        End If
    End Sub

    Public Sub toggleMovieListToolbar(ByVal btoggle As Boolean)
        optVidOptions1.Visible = btoggle
        optVidOptions2.Visible = btoggle
        optVidOptions3.Visible = btoggle
        optVidOptions4.Visible = btoggle
        optVidOptions5.Visible = btoggle
        ' The layout is recalculated so the freed or reclaimed space is applied.
        resizeControls()
    End Sub

    ''' <summary>
    ''' Two adjacent padded spans draw a divider, one with a right border and one with a left
    ''' border, each color computed from the header back color with different arguments.
    ''' </summary>
    Private Sub addHeaderSpacer(ByRef vPageHtml As StringBuilder, ByVal toppx As Integer, ByVal rightpx As Integer, ByVal bottompx As Integer, ByVal leftpx As Integer)
        If IEVersion <= 7 Then Exit Sub
        'does not work in IE7..  look like it is in an iframe for some reason and requires the event to be passed to the iframe for handling
        vPageHtml.Append("<span style='padding:" & toppx & "px " & rightpx & "px " & bottompx & "px " & leftpx & "px; border-right:1px solid " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 30, True)) & ";'> </span>")
        vPageHtml.Append("<span style='padding:" & toppx & "px " & rightpx & "px " & bottompx & "px " & leftpx & "px; border-left:1px solid " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 5, False)) & ";'> </span>")
    End Sub


    ''' <summary>
    ''' Builds a niceScroll call from a stored "name:value,name:value" string, with some values
    ''' overridden by arguments. For example, "scrollspeed:60,scrollbarwidth:8" with cursorwidth -1
    ''' gives "scrollspeed: 60, cursorwidth: '8px'". On the first pass nothing is pending, so no
    ''' separator is added; the second entry gets ", " first.
    ''' </summary>
    Public Sub addNiceScrollParams(ByRef vPageHtml As StringBuilder, Optional ByVal containerid As String = "", Optional ByVal bypassBackToTop As Boolean = False, Optional ByVal disableHorizontal As Boolean = False, Optional ByVal autoHide As Boolean = False, Optional ByVal cursorwidth As Integer = -1, Optional ByVal zindex As Integer = 10000, Optional ByVal hidecursordelay As Integer = -1, Optional ByVal _backgroundColor As String = "")
        Dim borderColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
        Dim backgroundColor As String
        Dim _ezfp_nicescroll_params As String
        If EZFP_NICESCROLL_SETTINGS.Trim.Length() = 0 Then EZFP_NICESCROLL_SETTINGS = getDefaultNiceScrollSettings()

        ' The four known names need a value after a colon, because setting(1) is read for each of
        ' them.
        Dim thisSetting As String() = Split(EZFP_NICESCROLL_SETTINGS, ",")
        Dim setting As String()
        _ezfp_nicescroll_params = ""

        For Each thisSet In thisSetting
            setting = Split(thisSet, ":")
            ' A separator is added before each entry, even unknown ones, unless one is already
            ' pending. The trailing comma that can leave is stripped further down.
            If _ezfp_nicescroll_params.Trim.Length > 0 AndAlso Not _ezfp_nicescroll_params.Trim.EndsWith(",") Then
                _ezfp_nicescroll_params &= ", "
            End If
            Select Case setting(0).Trim
                Case "scrollspeed"
                    _ezfp_nicescroll_params &= "scrollspeed: " & setting(1)
                Case "scrollbarwidth"
                    ' A cursorwidth argument of 0 or more replaces the stored width.
                    _ezfp_nicescroll_params &= "cursorwidth: '" & If(cursorwidth > -1, cursorwidth, setting(1)) & "px'"
                Case "mousescrollspeed"
                    _ezfp_nicescroll_params &= "mousescrollstep: " & setting(1)
                Case "autohide"
                    ' The autoHide argument wins over the stored value. Otherwise only "false"
                    ' emits anything, and any other stored value adds nothing.
                    If autoHide Then
                        _ezfp_nicescroll_params &= " autohidemode: 'leave'"
                    ElseIf setting(1) = "false" Then
                        _ezfp_nicescroll_params &= "autohidemode: false"
                    End If
            End Select
        Next
        _ezfp_nicescroll_params = _ezfp_nicescroll_params.Trim
        ' The page back color is prefixed with '#', while an override color is used exactly as
        ' passed.
        backgroundColor = "background: '#" & g_programColors.cPageBackcolor & "'"
        If _backgroundColor.Length > 0 Then
            backgroundColor = "background: '" & _backgroundColor & "'"
        End If
        If _ezfp_nicescroll_params.Trim.Length > 0 Then
            ' Removes the single trailing comma left when the last entry was unknown; trimming has
            ' already turned ", " into ",".
            If _ezfp_nicescroll_params.EndsWith(",") Then _ezfp_nicescroll_params = _ezfp_nicescroll_params.Substring(0, _ezfp_nicescroll_params.Length - 1)
            ' An empty containerid targets the whole html element. The object literal opened here
            ' stays open until the closing brace appended below.
            vPageHtml.Append("  $('" & IIf(containerid.Length = 0, "html", containerid) & "').niceScroll({zindex: " & zindex & ", " & backgroundColor & ", cursorborder: '1px solid " & borderColor & "', cursorcolor: '#" & g_programColors.cPageHdrBackcolor & "', " & _ezfp_nicescroll_params)
        Else
            ' When the settings produced nothing, fixed defaults are written instead.
            vPageHtml.Append("  $('" & IIf(containerid.Length = 0, "html", containerid) & "').niceScroll({zindex: " & zindex & ", scrollspeed: 80, autohidemode: 'false', " & backgroundColor & ", cursorwidth: '10px', cursorborder: '1px solid " & borderColor & "', cursorcolor: '#" & g_programColors.cPageHdrBackcolor & "', mousescrollstep: 50")
        End If
        If disableHorizontal Then vPageHtml.Append(",horizrailenabled:false")
        If hidecursordelay > -1 Then vPageHtml.Append(",hidecursordelay:" & hidecursordelay)
        vPageHtml.Append("});")
        ' Unless bypassed, the back-to-top element is moved so it sits clear of the scrollbar.
        If bypassBackToTop = False Then vPageHtml.Append("  $('.back_to_top').css('right', '15px');")
    End Sub

    Private Function doEZFPHdrDiv() As String
        ' The returned markup opens a table and a row without closing them, so the caller must add
        ' the cells and closing tags.
        Return "<table id='header' cellpadding='0' cellspacing='0' class='ezfp-header-navbar ezfpmenubar'><tr>"
    End Function

    Private Function doCreateVideoToolsMenu() As String
        ' The entity is a down-pointing triangle marking the label as a dropdown.
        Return "<span style='margin-right:10px; font-size:12px;' class='glyphicons glyphicons-wrench'></span>Video Tools<span class='smalldownarrow'>&#9660;</span>"
    End Function

    Private Function doCreateAddMenu() As String
        Return "<span style='margin-right:10px; font-size:12px;' class='glyphicon glyphicon-plus-sign'></span>Add<span class='smalldownarrow'>&#9660;</span>"
    End Function

    Private Function doCreateEditMenu() As String
        Return "<span>Edit</span><span class='smalldownarrow'>&#9660;</span>"
    End Function

    Private Sub doAddDragEnterEvent(ByRef vPageHtml As StringBuilder, ByVal typ As mediaTypes, ByVal allowDragDrop As Boolean)
        If IEVersion < 9 Then Exit Sub
        ' Each dragenter in the page calls the host's doSetupDropTarget with the media type's
        ' numeric value and the drop permission.
        vPageHtml.Append("  $(window).on('dragenter', function(){window.external.doSetupDropTarget(" & typ & ", " & If(allowDragDrop, "true", "false") & ");}); ")
    End Sub
    Private Sub doAddDropOverlay(ByRef vPageHtml As StringBuilder, ByVal typ As Integer, ByVal allowDragDrop As Boolean)
        If IEVersion < 9 Then Exit Sub
        ' Clicking the overlay hides it again.
        vPageHtml.Append("<div class=""ezfpdropoverlay"" onclick=""$('div.ezfpdropoverlay').css('display','none');""><div style='width:100%; height:100%; position:relative'><span id=""ezfpdroptargeticon"" class=""ezfp-centerme glyphicon ")
        ' When drops are allowed, typ 1 shows a file icon and typ 2 a folder icon. Any other typ
        ' leaves the icon class off. When drops are not allowed, a remove icon is shown.
        If allowDragDrop Then
            Select Case typ
                Case 1
                    vPageHtml.Append("glyphicon-save-file")
                Case 2
                    vPageHtml.Append("glyphicon-folder-open")
            End Select
        Else
            vPageHtml.Append("glyphicon-remove-circle")
        End If
        ' Closes the icon's class attribute, the icon and both divs opened above.
        vPageHtml.Append(""" style=""font-size:72px; width:72px; height:72px; text-align:center;""></span></div></div>")
    End Sub


    Private Function hasVideoSearchCriteria() As Boolean
        ' Any non-empty search text, saved search, category filter or the explicit flag counts as
        ' active criteria.
        Return (g_MovieSavedSearch.Length > 0 Or g_MovieCategorySearch.Length > 0 Or filterVideosByCategoryAndPath.Length > 0 Or VideoSearch.cmboKeyword.Text.Length > 0 Or bHasVideoSearchCriteria)
    End Function

    Public Sub doAddMenuOverlay(ByRef vPageHtml As StringBuilder)
        ' The overlay is emitted only when the settings checkbox is ticked. Clicking it fades it
        ' out, resets the page variable backgroundfade to 0 and then hides it.
        If frmSettings.chkShowMenuBackgroundOverlay.Checked = True Then
            vPageHtml.Append("<div class=""ezfpmenuoverlay"" onclick=""$('div.ezfpmenuoverlay').fadeTo('fast', 0, function() {backgroundfade = 0; $('div.ezfpmenuoverlay').hide();});""></div>")
        End If
    End Sub
    
End Class
