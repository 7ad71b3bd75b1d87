' Builds the empty "Search Results" HTML pages for the video and image views and keeps the main
' window title in step with the page header. A blank page is one string built from shared header
' scripts, inline CSS, the view's header bar, an optional filter panel, a "no media found" div and
' a jQuery ready block, with the background image spliced in at the end. doSetApplicationTitle
' writes the header name span, doToggleApplicationTitle later reads its text back from the active
' browser, and both pass the result to setApplicationTitle. Video page requests are not rendered
' here but stored in ezfpVideoNavigationData before tmrNavMovies is enabled.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports AxWMPLib
Imports gTrackBar
Imports Hnd = System.Runtime.InteropServices.GCHandle
Imports System.Timers
Imports System.Web
Imports MadMilkman.Ini
Imports System.Threading
Imports MetadataExtractor
Imports Mpeg4Lib
Imports HtmlAgilityPack
Imports Imazen.WebP
Imports EZFPStandardLibrary

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Set to True when a blank search page is generated for the matching view; nothing in this
    ''' file clears either flag.
    ''' </summary>
    Private isVideoBlankPage As Boolean
    Private isImageBlankPage As Boolean

#Region "Local Templates - Blank Search Page Template"

    '######################################################################################################
    '######################################################################################################
    '######################################################################################################
    '######################################################################################################
    '
    '       Local Templates - Generates Blank Search Page Template
    '
    '######################################################################################################
    '######################################################################################################
    '######################################################################################################
    '######################################################################################################

    Private Function IsNewUserWizard(ByVal typ As Integer, ByRef firstTimeUserStep As String) As Boolean
        ' Defaults to a new user with step "1", which is what any typ other than 0 or 1 returns.
        Dim isNewUser As Boolean = True
        firstTimeUserStep = "1"
        Select Case typ
            Case 0
                firstTimeUserStep = getFirstTimeUserParam(0)
            Case 1
                firstTimeUserStep = getFirstTimeUserParam(1)
        End Select
        ' Only step "3" ends the wizard for either view, so step "1" or "2" from
        ' getFirstTimeUserParam still counts as a new user.
        If typ = 0 And firstTimeUserStep = "3" Or typ = 1 And firstTimeUserStep = "3" Then
            isNewUser = False
        End If
        Return isNewUser
    End Function

    ''' <summary>
    ''' typ 0 builds the video page and typ 1 the image page. Any other typ leaves bgimage empty,
    ''' and the final Uri cannot be built from it. firstTimeUserStep is read here, not set, and
    ''' decides whether the headers are drawn in their first-time-user form.
    ''' </summary>
    Public Function doGenerateBlankSearchResults(ByVal typ As Integer, ByRef firstTimeUserStep As String) As String
        Dim vPageHTML As New StringBuilder()
        Dim lc = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor))
        vPageHTML.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", False, "window", False, 0, False, -1, False, False, False, False, True, False, False, True, False, False, False, False, False, False, True, False))

        ' Inline CSS for the page frame, the hidden full-screen new-user overlay, the radio
        ' buttons and the scene divs. It follows the shared header output so it can override those
        ' rules.
        vPageHTML.Append("<style type='text/css'>")
        vPageHTML.Append("html, body { ")
        vPageHTML.Append("height: 93%; ")
        vPageHTML.Append("width: 100%; ")
        vPageHTML.Append("margin: 0; ")
        vPageHTML.Append("padding: 0; ")
        vPageHTML.Append("} ")

        vPageHTML.Append(" #ezfp-new-user-overlay{ ")
        vPageHTML.Append(" position:fixed; ")
        vPageHTML.Append(" top:0; ")
        vPageHTML.Append(" left:0; ")
        vPageHTML.Append(" background: url(../graphics/black75.png); ")
        vPageHTML.Append(" z-index:5000; ")
        vPageHTML.Append(" width:100%; ")
        vPageHTML.Append(" height:100%; ")
        ' The overlay starts hidden; it sits above page content through z-index 5000 once it is
        ' shown.
        vPageHTML.Append(" display:none; ")
        vPageHTML.Append(" } ")

        vPageHTML.Append(" .ezfp-radio-button{ ")
        vPageHTML.Append(vbTab & "   vertical-align: middle !important; margin-top:1px !important;")
        vPageHTML.Append(" } ")

        vPageHTML.Append(" .ezfp-div-scene{ ")
        vPageHTML.Append(vbTab & "   display:inline-block;margin-top:8px; width:100%; font-size:12px; text-align:center;")
        vPageHTML.Append(" } ")

        vPageHTML.Append("</style>")

        ' Regenerates the background images before their paths are chosen below, so the URL
        ' spliced in at the end points at an existing file.
        createEZFPBackgroundImages()
        Dim bgimage As String = ""
        Select Case typ
            Case 0
                isVideoBlankPage = True
                WebBrowser1.ContextMenuStrip = Nothing
                ' Clearing the browser's ContextMenuStrip removes the host context menu while the
                ' blank page is shown.
                bgimage = LocalAppDataFolder & "\graphics\ezfp-background-videos.png"
            Case 1
                isImageBlankPage = True
                WebBrowser2.ContextMenuStrip = Nothing
                bgimage = LocalAppDataFolder & "\graphics\ezfp-background-images.png"
        End Select
        ' [EZFPBGIMAGE] is a placeholder inside the body style attribute. It is replaced only
        ' after the whole page is built, once bgimage is known.
        vPageHTML.Append("</HEAD><BODY style=""background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & ";[EZFPBGIMAGE]"">")
        Select Case typ
            Case 0
                ' The header's last flags are True only while firstTimeUserStep is not "3", so new
                ' users get the wizard-style header.
                doGenerateVideoHeader(vPageHTML, 0, False, "", True, If(firstTimeUserStep <> "3", True, False), False)
            Case 1
                doGenerateImageHeader(vPageHTML, If(firstTimeUserStep = "3", True, False), "", "", "", "", False, True, If(firstTimeUserStep <> "3", True, False), 5, False)
        End Select
        Select Case typ
            Case 0
                vPageHTML.Append("<div class='headerpagediv'>")
                vPageHTML.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                vPageHTML.Append("<td width='25%'>")
                ' The two wrapper divs are opened and closed under the same IEVersion test, so the
                ' markup stays balanced on either branch.
                If IEVersion >= 9 Then
                    vPageHTML.Append("<div style='position:relative;'>")
                    vPageHTML.Append("<div class='ezfpleftheader'>")
                End If
                vPageHTML.Append("<span class='ezfpheadertitle'>")
                vPageHTML.Append("Search Results")
                vPageHTML.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                ' With filters active the count reads "(0 of N)", N coming from the unfiltered
                ' total. Otherwise it reads "(0 videos)".
                If g_ezfp_video_filters.hasFilters = True Then
                    vPageHTML.Append(" (0 of " & doGetMediaCountDisplayString(g_ezfp_video_filters.originalCount, mediaTypes.movie) & ")")
                Else
                    vPageHTML.Append(" (0 videos)")
                End If
                vPageHTML.Append("</span>")
                ' The clear-search icon calls back into the host form through window.external, so
                ' the page needs the form set as the browser's scripting object.
                vPageHTML.Append(addClearFilterIconToHeader("window.external.doMovieNavigate(33)", 2, "Clear search"))
                vPageHTML.Append("</span>")
                If IEVersion >= 9 Then
                    vPageHTML.Append("</div>")
                    vPageHTML.Append("</div>")
                End If
                vPageHTML.Append("</td>")
                vPageHTML.Append("<td width='50%' class='cell-center'>")
                ' The filter button in the centre cell and the filter panel below both appear only
                ' when video filters are active.
                If g_ezfp_video_filters.hasFilters = True Then
                    doAddMediaFilterButton(vPageHTML, 0)
                End If
                vPageHTML.Append("</td>")
                vPageHTML.Append("<td width='25%'>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr></table>")
                vPageHTML.Append("</div>")
                If g_ezfp_video_filters.hasFilters Then doAddVideoFilterPanel(vPageHTML)
            Case 1
                ' Mirrors the video header, but uses the image filter state and the picture media
                ' type for the count.
                vPageHTML.Append("<div class='headerpagediv'>")
                vPageHTML.Append("<table class='ezfp-header-tablenavbar' border='0' cellspacing='0' cellpadding='0'><tr>")
                vPageHTML.Append("<td width='25%'>")
                If IEVersion >= 9 Then
                    vPageHTML.Append("<div style='position:relative;'>")
                    vPageHTML.Append("<div class='ezfpleftheader'>")
                End If
                vPageHTML.Append("<span class='ezfpheadertitle'>")
                vPageHTML.Append("Search Results")

                vPageHTML.Append("<span style='color:#" & g_programColors.cPageLinkFontColor & " !important; vertical-align:middle; padding-left:5px; padding-right:10px;' class='hh1cnt'>")
                If g_ezfp_image_filters.hasFilters = True Then
                    vPageHTML.Append(" (0 of " & doGetMediaCountDisplayString(g_ezfp_image_filters.originalCount, mediaTypes.picture) & ")")
                Else
                    vPageHTML.Append(" (0 images)")
                End If
                vPageHTML.Append("</span>")
                ' For images the clear-search icon calls navPicturesBack(1) instead of the video
                ' navigation call.
                vPageHTML.Append(addClearFilterIconToHeader("window.external.navPicturesBack(1)", 3, "Clear search"))
                vPageHTML.Append("</span>")

                If IEVersion >= 9 Then
                    vPageHTML.Append("</div>")
                    vPageHTML.Append("</div>")
                End If
                vPageHTML.Append("</td>")
                vPageHTML.Append("<td width='50%' class='cell-center'>")
                If g_ezfp_image_filters.hasFilters = True Then
                    doAddMediaFilterButton(vPageHTML, 1)
                End If
                vPageHTML.Append("</td>")
                vPageHTML.Append("<td width='25%'>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr></table>")
                vPageHTML.Append("</div>")
                If g_ezfp_image_filters.hasFilters Then doAddImageFilterPanel(vPageHTML)
        End Select
        ' Adds the visible empty-result message, for example "No images found" when typ is 1.
        doAddNoMediaFoundDiv(vPageHTML, "No " & If(typ = 0, "videos", "images") & " found")


        ' Every listener is added inside one $(document).ready block, so the handlers attach only
        ' after the header and filter markup above exist. Filter listeners are added only when the
        ' filter panel was written.
        vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("$(document).ready(function() { ")
        Select Case typ
            Case 0
                doAddVideoPageMenuClickEventHandlers(vPageHTML, True)
                doAddVideoBreadCrumbListeners(vPageHTML, 1, True)
                If g_ezfp_video_filters.hasFilters Then
                    doAddMediaFilterListeners(vPageHTML, 0, True)
                End If
            Case 1
                doAddImagePageMenuClickEventHandlers(vPageHTML, True)
                doAddImageBreadCrumbListeners(vPageHTML, 1, True)
                If g_ezfp_image_filters.hasFilters Then
                    doAddMediaFilterListeners(vPageHTML, 1, True)
                End If
        End Select
        doAddHeaderMenuEvents(vPageHTML, True)
        vPageHTML.Append("  }); ")
        vPageHTML.Append("</script>")


        vPageHTML.Append("</body></html>")
        Return vPageHTML.ToString.Replace("[EZFPBGIMAGE]", " background-image: url('" & New Uri(bgimage).AbsoluteUri & "'); background-size: 192px 192px; background-repeat: no-repeat; background-position: center;")
    End Function


    'export several scene image files for use in gallery image thumb selection html pages...
    Private Sub exportVidThumbSelectionImages()
        ' Each scene image is written only if it is missing, so an existing file is kept and
        ' repeat calls do no work.
        If Not File.Exists(LocalAppDataTempFolder & "\scene1.jpg") Then
            My.Resources.scene1.Save(getNativePath(LocalAppDataTempFolder & "\scene1.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        End If
        If Not File.Exists(LocalAppDataTempFolder & "\scene4.jpg") Then
            My.Resources.scene4.Save(getNativePath(LocalAppDataTempFolder & "\scene4.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)
        End If
    End Sub

    '0 if not new user selection, 1 if 1x1 selected, 2 if 2x2, 3 if neither of the other thumb options selected
    Private Function getVidThumbnailSetup() As Integer
        ' Without the new-user flag the rows and columns are ignored and 0 is returned.
        If Not newUserSelectedThumbnailSetup() Then
            Return 0
        End If
        ' A mixed grid such as 1 column by 2 rows falls through to 3.
        If frmSettings.txtVidThumbCols.Value = 1 And frmSettings.txtVidThumbRows.Value = 1 Then
            Return 1
        ElseIf frmSettings.txtVidThumbCols.Value = 2 And frmSettings.txtVidThumbRows.Value = 2 Then
            Return 2
        Else
            Return 3
        End If
    End Function

    Private Function newUserSelectedThumbnailSetup() As Boolean
        ' Only the exact value "X" counts as selected; any other stored value returns False.
        Return getConfigValueByParam("newuserselectedthumbnailsetup") = "X"
    End Function

    Public Sub doRaiseGenerateVideoPageEvent(ByVal t As String, ByVal page As Integer, Optional ByVal navInline As String = "", Optional ByVal bypasswait As Boolean = False, Optional ByVal loadmore As Boolean = False, Optional ByVal smovie As String = "", Optional ByVal loadmoreType As Integer = 0, Optional ByVal rememberLastPosition As Boolean = False)
        '### DO NOT RUN THIS SUB IF ON HIDDEN BUT NECESSARY GENERATE VIDEO TAG PAGE -- RETURN HOME INSTEAD
        If gIsNavigationHistoryEvent = True Or gIsNavigationRecentSearchEvent = True Then
            ' During history or recent-search navigation the tag category page (iVideoPage 3) is
            ' rebuilt, and the category or folder page is rebuilt when its option button is
            ' checked, instead of queuing the requested page.
            If iVideoPage = 3 Then
                doGenerateVideoTagCategoryPage(-1, 1, False, 0)
            Else
                If optVidOptions6.Checked Then
                    doGenerateVideoCategoryPage(False)
                    Exit Sub
                ElseIf optVidOptions7.Checked Then
                    doGenerateVideoFolderPage("", page, False, 0)
                    Exit Sub
                End If
            End If
        End If

        ' The tag category page is always regenerated directly and never queued.
        If iVideoPage = 3 Then
            doGenerateVideoTagCategoryPage(-1, 1, False, 0)
            Exit Sub
        End If
        ' Every argument is copied into ezfpVideoNavigationData together with key 17 and the
        ' navigating flag, and enabling tmrNavMovies hands the request off instead of building the
        ' page on this call.
        ezfpVideoNavigationData.t = t
        ezfpVideoNavigationData.smovie = smovie
        ezfpVideoNavigationData.page = page
        ezfpVideoNavigationData.loadmoreType = loadmoreType
        ezfpVideoNavigationData.navInline = navInline
        ezfpVideoNavigationData.loadmore = loadmore
        ezfpVideoNavigationData.bypasswait = bypasswait
        ezfpVideoNavigationData.key = 17
        ezfpVideoNavigationData.navigating = True
        ezfpVideoNavigationData.rememberLastPosition = rememberLastPosition
        tmrNavMovies.Enabled = True
    End Sub

    Public Sub doToggleApplicationTitle()
        Dim vrs = ""
        ' jQuery expression run through eval in the page. It returns the text of the header name
        ' span written by doSetApplicationTitle.
        Dim doGetText As String = "$("".ezfpheadername"").text();"
        ' Any failure in reading the page, such as a browser with no loaded document, is
        ' swallowed. vrs then stays empty and the title falls back to the plain name.
        Try
            Select Case mediaType
                Case mediaTypes.movies
                    ' Playlists and video clips are shown in WebBrowser3, so the title comes from
                    ' there rather than from the main video browser.
                    If bShowingPlaylist Or bShowingVideoClips Then
                        vrs = WebBrowser3.Document.InvokeScript("eval", {doGetText})
                    Else
                        vrs = WebBrowser1.Document.InvokeScript("eval", {doGetText})
                    End If
                Case mediaTypes.pictures
                    vrs = WebBrowser2.Document.InvokeScript("eval", {doGetText})
            End Select
        Catch ex As Exception

        End Try
        ' InvokeScript can return Nothing when the span is absent. That is turned into "" before
        ' the title is set.
        If IsNothing(vrs) Then
            vrs = ""
        End If
        setApplicationTitle(vrs)

    End Sub

    Public Sub setApplicationTitle(ByRef title As String)
        ' title is ByRef, so a Nothing argument is replaced by "" in the caller's variable as
        ' well.
        If IsNothing(title) Then title = ""
        ' The page name is prefixed only when it is not blank and the setting is checked, e.g.
        ' "Holiday" gives "Holiday - EazyFlixPix".
        If title.Trim.Length > 0 And frmSettings.chkChangeApplicationTitle.Checked Then
            Me.Text = title & " - EazyFlixPix"
        Else
            Me.Text = "EazyFlixPix"
        End If
        pnlTopBorder.Refresh()
    End Sub

    Private Sub doSetApplicationTitle(ByRef vPageHTML As StringBuilder, ByVal headerdisplayName As String, Optional ByVal isCategoryView As Boolean = False, Optional ByVal headerdisplayTitle As String = "", Optional ByVal maxTitleLength As Integer = 0)
        If isCategoryView Then
            vPageHTML.Append("<span class=""ezfpheadertitle"">")
        End If
        ' A leading backslash is removed before measuring, so "\Holiday" is shown and used as the
        ' title as "Holiday".
        If headerdisplayName.StartsWith("\") Then headerdisplayName = headerdisplayName.Substring(1)
        ' The tooltip and data-name default to the full name, taken before truncation, so copying
        ' still yields the whole text.
        If headerdisplayTitle.Trim.Length = 0 Then
            headerdisplayTitle = headerdisplayName
        End If
        ' Passing 0 selects the shared default limit EZFP_TITLE_MAXLENGTH.
        If maxTitleLength = 0 Then maxTitleLength = EZFP_TITLE_MAXLENGTH
        ' Names over the limit are cut and given "..." unless they already end in "...". With a
        ' limit of 10, "Summer Holiday" becomes "Summer Hol...".
        If headerdisplayName.Length > maxTitleLength And Not headerdisplayName.EndsWith("...") Then
            headerdisplayName = headerdisplayName.Substring(0, maxTitleLength) & "..."
        End If
        ' The click-to-copy tooltip and data-name are left out in category view. &#013; puts the
        ' name on its own tooltip line, and every value is HTML-encoded.
        vPageHTML.Append("<span class=""ezfpheadername"" " & If(isCategoryView, "", "title=""click to copy:&#013;" & WebUtility.HtmlEncode(headerdisplayTitle) & """ data-name=""" & WebUtility.HtmlEncode(headerdisplayTitle) & """") & ">" & WebUtility.HtmlEncode(headerdisplayName) & "</span>")

        ' The window title receives the truncated display name, the same text
        ' doToggleApplicationTitle later reads back from the span.
        setApplicationTitle(headerdisplayName)
    End Sub

#End Region

End Class
