' Restores and saves the sidebar and split-panel layout as one colon-separated config value. It
' also builds and toggles the quick-search field options shown in the embedded browser pages, and
' swaps gallery tile images on hover. Loading starts from defaults and then overlays the stored
' values. Saving writes them back in the same positional order, so the field order must stay
' matched between the two methods. Quick-search choices are kept per media type (0 for videos, 1
' for images) as a bracketed quoted list such as ['1','3'], persisted to config and reflected in
' the page through generated jQuery. Background workers prebuild the next video or image page into
' shared StringBuilders, and on completion they mark that cache valid and run any scroll that was
' waiting for it.
Imports System.AppDomain
Imports System.ComponentModel
Imports System.Data.CommandType
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Linq.SqlClient
Imports System.Data.Objects.SqlClient
Imports System.Data.Objects.SqlClient.SqlFunctions
Imports System.Diagnostics.Process
Imports System.IO
Imports System.IO.Path
Imports System.Math
Imports System.Net.WebRequestMethods
Imports System.Runtime.InteropServices
Imports AxWMPLib
Imports HtmlAgilityPack
Imports System.Security.Permissions
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    Public Sub doLoadSidebarPanelSettings()
        ' Takes the current width of the video left header as the collapsed panel width, before
        ' any panel is toggled below.
        EZFPPANELCOLLAPSED_WIDTH = pnlVideoLeftHeader.Width

        ' Setup the default sidebar settings
        g_sidebarPanelSettings.vidFoldersCollapsed = False
        g_sidebarPanelSettings.vidTagsCollapsed = False
        g_sidebarPanelSettings.vidPanelDistance = splitVideoFolderTags.SplitterDistance
        g_sidebarPanelSettings.picFoldersCollapsed = False
        g_sidebarPanelSettings.picTagsCollapsed = False
        g_sidebarPanelSettings.picPanelDistance = splitPictureFolderTags.SplitterDistance

        g_sidebarPanelSettings.vidLeftPanelCollapsed = True
        ' Left panels default to 12% of the primary screen's working-area width, so a 1920-pixel
        ' working area gives 230.4, converted to 230. The scenes panel default of 75% gives 1440.
        g_sidebarPanelSettings.vidLeftPanelDistance = CType(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 0.12, Integer)
        SplitContainer3.SplitterDistance = g_sidebarPanelSettings.vidLeftPanelDistance
        g_sidebarPanelSettings.picLeftPanelCollapsed = True
        g_sidebarPanelSettings.picLeftPanelDistance = CType(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 0.12, Integer)
        SplitContainerPictures.SplitterDistance = g_sidebarPanelSettings.picLeftPanelDistance
        g_sidebarPanelSettings.vidScenesPanelCollapsed = True
        g_sidebarPanelSettings.vidScenesPanelDistance = CType(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width * 0.75, Integer)
        splitVideoWeb.SplitterDistance = g_sidebarPanelSettings.vidScenesPanelDistance

        ' The stored value holds up to 16 fields in pairs of collapsed flag ("1" or "0") and
        ' distance. Indices 0-2 are video folders, tags and their splitter, and 3-5 are the same
        ' for pictures. After that come video left (6-7), picture left (8-9), video scenes
        ' (10-11), player info (12-13) and player scenes/clips (14-15). Shorter stored values skip
        ' the later pairs through the Length checks.
        Dim sdpsettings As String = getConfigValueByParam("sidebarpanelsettings")
        If sdpsettings.Trim.Length > 0 Then
            ' Any error, such as indexing past the end when fewer than six fields are stored, is
            ' swallowed and leaves whatever was already applied before the failure.
            Try
                Dim vals() As String = Split(sdpsettings, ":")
                g_sidebarPanelSettings.vidFoldersCollapsed = If(vals(0) = "1", True, False)
                g_sidebarPanelSettings.vidTagsCollapsed = If(vals(1) = "1", True, False)
                g_sidebarPanelSettings.vidPanelDistance = vals(2)
                splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                ' Only one of folders or tags is restored as collapsed, and folders win if both
                ' flags are set. Both flags are cleared first, so doExpandCollapseTree is called
                ' with the panel recorded as expanded.
                If g_sidebarPanelSettings.vidFoldersCollapsed Then
                    g_sidebarPanelSettings.vidTagsCollapsed = False
                    g_sidebarPanelSettings.vidFoldersCollapsed = False
                    doExpandCollapseTree(0, vidPanels.vidFolderPanel)
                ElseIf g_sidebarPanelSettings.vidTagsCollapsed Then
                    g_sidebarPanelSettings.vidFoldersCollapsed = False
                    g_sidebarPanelSettings.vidTagsCollapsed = False
                    doExpandCollapseTree(0, vidPanels.vidTagPanel)
                End If
                g_sidebarPanelSettings.picFoldersCollapsed = If(vals(3) = "1", True, False)
                g_sidebarPanelSettings.picTagsCollapsed = If(vals(4) = "1", True, False)
                g_sidebarPanelSettings.picPanelDistance = vals(5)
                splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                If g_sidebarPanelSettings.picFoldersCollapsed Then
                    g_sidebarPanelSettings.picTagsCollapsed = False
                    g_sidebarPanelSettings.picFoldersCollapsed = False
                    doExpandCollapseTree(1, imgPanels.imgFolderPanel)
                ElseIf g_sidebarPanelSettings.picTagsCollapsed Then
                    g_sidebarPanelSettings.picFoldersCollapsed = False
                    g_sidebarPanelSettings.picTagsCollapsed = False
                    doExpandCollapseTree(1, imgPanels.imgTagPanel)
                End If
                If vals.Length > 6 Then
                    g_sidebarPanelSettings.vidLeftPanelCollapsed = If(vals(6) = "1", True, False)
                    ' The saved flag is inverted before doExpandCollapseTree runs, so the flag
                    ' holds the opposite of the saved state at the time of the call. The same
                    ' pattern is repeated for the picture left panel and the scenes panel.
                    g_sidebarPanelSettings.vidLeftPanelCollapsed = Not g_sidebarPanelSettings.vidLeftPanelCollapsed
                    doExpandCollapseTree(0, vidPanels.vidLeftPanel)
                    g_sidebarPanelSettings.vidLeftPanelDistance = vals(7)
                    ' The saved distance is pushed to the splitter only when the panel ends up
                    ' expanded. For a collapsed panel it stays in the settings only.
                    If Not g_sidebarPanelSettings.vidLeftPanelCollapsed Then
                        SplitContainer3.SplitterDistance = g_sidebarPanelSettings.vidLeftPanelDistance
                    End If
                Else
                    ' A stored value without the left-panel pair keeps the default distance and
                    ' calls the toggle with False.
                    doToggleLeftSideVideoPanel(False)
                End If
                If vals.Length > 8 Then
                    g_sidebarPanelSettings.picLeftPanelCollapsed = If(vals(8) = "1", True, False)
                    g_sidebarPanelSettings.picLeftPanelCollapsed = Not g_sidebarPanelSettings.picLeftPanelCollapsed
                    doExpandCollapseTree(1, imgPanels.imgLeftPanel)
                    g_sidebarPanelSettings.picLeftPanelDistance = vals(9)
                    If Not g_sidebarPanelSettings.picLeftPanelCollapsed Then
                        SplitContainerPictures.SplitterDistance = g_sidebarPanelSettings.picLeftPanelDistance
                    End If
                Else
                    doToggleLeftSidePicturePanel(False)
                End If

                If vals.Length > 10 Then
                    g_sidebarPanelSettings.vidScenesPanelCollapsed = If(vals(10) = "1", True, False)
                    g_sidebarPanelSettings.vidScenesPanelCollapsed = Not g_sidebarPanelSettings.vidScenesPanelCollapsed
                    doExpandCollapseTree(0, vidPanels.vidScenesPanel)
                    g_sidebarPanelSettings.vidScenesPanelDistance = vals(11)
                    If Not g_sidebarPanelSettings.vidScenesPanelCollapsed Then
                        splitVideoWeb.SplitterDistance = g_sidebarPanelSettings.vidScenesPanelDistance
                    End If
                Else
                    ' When the scenes pair is missing, the toggle receives the current flag, which
                    ' is still the default True at this point.
                    doToggleScenesVideoPanel(g_sidebarPanelSettings.vidScenesPanelCollapsed)
                End If
                ' Player panel values are only copied into the settings here. Save reads them
                ' back, or uses the live frmEmbeddedWMP splitters when that form is loaded.
                If vals.Length > 12 Then
                    g_sidebarPanelSettings.playerVideoInfoPanelCollapsed = If(vals(12) = "1", True, False)
                    g_sidebarPanelSettings.playerVideoInfoPanelDistance = vals(13)
                End If
                If vals.Length > 14 Then
                    g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed = If(vals(14) = "1", True, False)
                    g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance = vals(15)
                End If
            Catch ex As Exception

            End Try
        Else
            ' With no stored value, all three toggles are called with False and the default
            ' distances set above remain.
            doToggleLeftSideVideoPanel(False)
            doToggleLeftSidePicturePanel(False)
            doToggleScenesVideoPanel(False)
        End If

    End Sub
    ''' <summary>
    ''' Writes the same 16 fields in the order load reads them. For each collapsed panel the
    ''' remembered distance from the settings is written; otherwise the live splitter distance is
    ''' written. For example, an expanded video left panel with SplitContainer3 at 240 produces
    ''' "0:240".
    ''' </summary>
    Public Sub doSaveSidebarPanelSettings()
        Dim sdpsettings As String = ""
        sdpsettings &= If(g_sidebarPanelSettings.vidFoldersCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.vidTagsCollapsed, "1", "0") & ":"
        ' Either folder or tag being collapsed selects the remembered distance for the shared
        ' splitter.
        sdpsettings &= If(g_sidebarPanelSettings.vidFoldersCollapsed Or g_sidebarPanelSettings.vidTagsCollapsed, g_sidebarPanelSettings.vidPanelDistance, splitVideoFolderTags.SplitterDistance) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.picFoldersCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.picTagsCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.picFoldersCollapsed Or g_sidebarPanelSettings.picTagsCollapsed, g_sidebarPanelSettings.picPanelDistance, splitPictureFolderTags.SplitterDistance) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.vidLeftPanelCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.vidLeftPanelCollapsed, g_sidebarPanelSettings.vidLeftPanelDistance, SplitContainer3.SplitterDistance) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.picLeftPanelCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.picLeftPanelCollapsed, g_sidebarPanelSettings.picLeftPanelDistance, SplitContainerPictures.SplitterDistance) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.vidScenesPanelCollapsed, "1", "0") & ":"
        sdpsettings &= If(g_sidebarPanelSettings.vidScenesPanelCollapsed, g_sidebarPanelSettings.vidScenesPanelDistance, splitVideoWeb.SplitterDistance) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.playerVideoInfoPanelCollapsed, "1", "0") & ":"
        ' The player splitters are read only when frmEmbeddedWMP.I_AM_LOADED is set. Otherwise the
        ' previously loaded value is written back unchanged.
        sdpsettings &= If(g_sidebarPanelSettings.playerVideoInfoPanelCollapsed, g_sidebarPanelSettings.playerVideoInfoPanelDistance, If(frmEmbeddedWMP.I_AM_LOADED, frmEmbeddedWMP.PlayerSplitContainer.SplitterDistance, g_sidebarPanelSettings.playerVideoInfoPanelDistance)) & ":"
        sdpsettings &= If(g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed, "1", "0") & ":"
        ' The last field has no trailing colon, so a full value splits into 16 parts. That
        ' satisfies every Length check in load, up to Length > 14.
        sdpsettings &= If(g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed, g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance, If(frmEmbeddedWMP.I_AM_LOADED, frmEmbeddedWMP.Split1.SplitterDistance, g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance))
        setConfigValueByParam("sidebarpanelsettings", sdpsettings, Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Returns the check-mark span for option opt, with id "ezfp-qs-opt" followed by opt. The
    ''' glyphicon classes are added when the stored option list for the media type contains opt.
    ''' This is a substring test, so "1" matches "['1','3']".
    ''' </summary>
    Public Function doGetQuickSearchOptionSelected(ByVal mType As Integer, ByVal opt As String) As String
        Return "<span id=""ezfp-qs-opt" & opt & """ class=""ezfp-dropdown-check" & If(If(mType = 0, ezfpQuickSearchModeVideos, ezfpQuickSearchModeImages).Contains(opt), " glyphicon glyphicon-ok", "") & """></span>"
    End Function

    ''' <summary>
    ''' Maps an option digit to its display name, and any other value yields an empty string. mType
    ''' does not affect the result.
    ''' </summary>
    Public Function doGetQuickSearchOptionParam(ByVal mType As Integer, ByVal opt As String) As String
        Dim value As String = ""
        Select Case opt
            Case "1"
                value = "Filename"
            Case "2"
                value = "Path"
            Case "3"
                value = "Tags"
            Case "4"
                value = "Title"
            Case "5"
                value = "Video clip name"
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Turns a stored list into readable names. For "['1','3']", the text becomes "'1','3'" after
    ''' the brackets are dropped, then "'1,3'", then "1,3". The result is "Filename, Tags".
    ''' </summary>
    Public Function doGetQuickSearchOptionsAsString(ByVal mtype As Integer, ByVal opt As String) As String
        opt = opt.Replace("[", "").Replace("]", "").Replace("','", ",").Replace("'", "").Trim
        Dim vals() As String = Split(opt, ",")
        opt = ""
        For Each opval As String In vals
            If opt.Length > 0 Then
                opt &= ", "
            End If
            opt &= doGetQuickSearchOptionParam(mtype, opval)
        Next
        Return opt
    End Function

    ''' <summary>
    ''' Wraps a comma list in the stored format. For "1,3" the loop builds "['1','3'," and the
    ''' Substring drops the trailing comma before "]" is appended, giving "['1','3']".
    ''' </summary>
    Private Function doPadQSOptions(ByVal opt As String) As String
        Dim vals() As String = Split(opt, ",")
        Dim value As String = "["
        For Each val As String In vals
            value &= "'" & val & "',"
        Next
        value = value.Substring(0, value.Length - 1)
        value &= "]"
        Return value
    End Function

    ''' <summary>
    ''' Flips option val for the media type and rebuilds the list in ascending order. It keeps at
    ''' least one option and makes option 5 exclusive for videos. It then updates the page check
    ''' marks and label through jQuery and persists the new list.
    ''' </summary>
    Public Sub doToggleEZFPQuickSearchOptions(ByVal mtype As Integer, ByVal val As Integer)
        Try
            Dim js As String = ""
            Dim currOpts As String = If(mtype = 0, ezfpQuickSearchModeVideos, ezfpQuickSearchModeImages)
            ' toggledTo is True when val is absent from the stored list, meaning the option is
            ' being switched on.
            Dim toggledTo As Boolean = Not currOpts.Contains(val.ToString)
            Dim newOptions As String = ""
            Dim addVal As Boolean = True
            Dim setToAll As Boolean = False
            ' Videos offer options 1-5 and images 1-4. Each option other than val keeps its
            ' current state, and val takes its new state.
            For i As Integer = 1 To If(mtype = 0, 5, 4)
                addVal = True
                If i = val Then
                    If Not toggledTo Then
                        addVal = False
                    End If
                Else
                    If Not currOpts.Contains(i.ToString) Then
                        addVal = False
                    End If
                End If
                If addVal Then
                    If newOptions.Trim.Length > 0 Then
                        newOptions &= ","
                    End If
                    newOptions &= i.ToString
                End If
            Next
            ' If every option ends up off, the list falls back to option 1 and setToAll adds its
            ' check mark later.
            If newOptions.Trim.Length = 0 Then
                newOptions = "1"
                setToAll = True
            End If
            ' Option 5 cannot be combined with the others. Selecting 5 leaves just "5", and
            ' selecting another option drops 5. For example, with current ['5'], toggling 2 gives
            ' "2,5", which Replace reduces to "2". The two Replace calls cover 5 after a comma or
            ' standing alone.
            If mtype = 0 Then
                If newOptions.Contains("5") Then
                    If val.Equals(5) Then
                        newOptions = "5"
                    Else
                        newOptions = newOptions.Replace(",5", "").Replace("5", "")
                    End If
                End If
            End If
            newOptions = doPadQSOptions(newOptions)
            ' Replaces the dropdown button text with the readable option names followed by a
            ' caret.
            js = "$(""#ezfp-dropdown-toggle"").html(""" & doGetQuickSearchOptionsAsString(mtype, newOptions) & "<span style='margin-left:5px;' class='caret'></span>"");"
            If mtype = 0 Then
                ' When 5 is chosen, the marks on options 1-4 are cleared before val's own mark is
                ' set.
                If newOptions.Contains("5") Then ' Clear the other options
                    js &= " $(""#ezfp-qs-opt1"").removeClass(""glyphicon glyphicon-ok"");"
                    js &= " $(""#ezfp-qs-opt2"").removeClass(""glyphicon glyphicon-ok"");"
                    js &= " $(""#ezfp-qs-opt3"").removeClass(""glyphicon glyphicon-ok"");"
                    js &= " $(""#ezfp-qs-opt4"").removeClass(""glyphicon glyphicon-ok"");"
                End If
            End If
            ' Adds or removes the mark for val only. With setToAll, val's mark is removed and
            ' option 1's mark is then added.
            js &= " $(""#ezfp-qs-opt" & val & """)." & If(toggledTo, "addClass", "removeClass") & "(""glyphicon glyphicon-ok"");"
            If setToAll Then
                js &= " $(""#ezfp-qs-opt1"").addClass(""glyphicon glyphicon-ok"");"
            End If
            Select Case mtype
                Case 0
                    ' The video script also runs in WebBrowser3 while clips or a playlist are
                    ' shown, and always runs in WebBrowser1. The setting is stored and saved only
                    ' after the scripts run, so an exception skips the save.
                    If (bShowingVideoClips Or bShowingPlaylist) Then
                        execJSScript(WebBrowser3, js, False)
                    End If
                    execJSScript(WebBrowser1, js, False)
                    ezfpQuickSearchModeVideos = newOptions
                    setConfigValueByParam("ezfpquicksearchmodevideos", ezfpQuickSearchModeVideos, Nothing, False, False)
                Case 1
                    execJSScript(WebBrowser2, js, False)
                    ezfpQuickSearchModeImages = newOptions
                    setConfigValueByParam("ezfpquicksearchmodeimages", ezfpQuickSearchModeImages, Nothing, False, False)
            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmWebSelector as a modal dialog.
    ''' </summary>
    Private Sub tsExportWebToFile_Click(sender As System.Object, e As System.EventArgs) Handles tsExportWebToFile.Click
        frmWebSelector.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any type other than 0 returns the image setting.
    ''' </summary>
    Public Function getEZFPQuickSearchSetting(ByVal mtype As Integer) As String
        Select Case mtype
            Case 0
                Return ezfpQuickSearchModeVideos
            Case Else
                Return ezfpQuickSearchModeImages
        End Select
    End Function
#Region "Image Browser Methods"
    ''' <summary>
    ''' The Static locals keep the hovered tile's id, index and original src across calls. On hover
    ''' the tile shows the full image file, and on mouse-out the saved src is restored. Gallery
    ''' events target element "g{id}_img" and are then handled as plain tile events. Other events
    ''' target the element named by the bare id.
    ''' </summary>
    Public Sub doImageMouseOverEvent(ByVal mevent As Integer, ByVal id As Integer)

        Static oldIndex As Integer = -1
        Static oldId As Integer = -1
        Static oldSrc As String = ""

        Dim elemstr As String = id.ToString
        Select Case mevent
            Case jsEvent.onGalleryTileMouseOut
                elemstr = "g" & elemstr & "_img"

                mevent = jsEvent.onTileMouseOut
            Case jsEvent.onGalleryTileMouseOver
                elemstr = "g" & elemstr & "_img"

                mevent = jsEvent.onTileMouseOver
        End Select

        Try
            Select Case mevent
                Case jsEvent.onTileMouseOut
                    ' Only a mouse-out for the tracked tile restores it. A saved src containing
                    ' graphics/spacer.gif is not written back, but the tracking is reset either
                    ' way.
                    If id = oldId Then
                        If Not oldSrc.Contains("graphics/spacer.gif") Then
                            execJSScript(WebBrowser2, "$(""#" & elemstr & """).attr(""src"",""" & oldSrc & """);", False)
                        End If
                        oldIndex = -1
                        oldId = -1
                        oldSrc = ""
                    End If
                Case jsEvent.onTileMouseOver
                    ' Repeated mouse-overs on the same tile are ignored. The original src is
                    ' captured only when the element exists in WebBrowser2.
                    If id <> oldId Then
                        Dim newIndex As Integer = doGetImageIndexById(id)
                        If Not IsNothing(WebBrowser2.Document.GetElementById(elemstr)) Then
                            oldSrc = WebBrowser2.Document.GetElementById(elemstr).GetAttribute("src")
                        End If
                        oldIndex = newIndex
                        oldId = id
                        Dim f As New Uri(tblPictures(newIndex).fullpath & tblPictures(newIndex).filename)
                        execJSScript(WebBrowser2, "$(""#" & elemstr & """).attr(""src"",""" & f.AbsoluteUri & """);", False)
                    End If
            End Select

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When useEle is set, picks the overlay element for ID from the media type, page and view. For
    ''' example, video page 2 in view 3 with ID "42" gives "#g42_img_overlay", while the image page
    ''' outside view 3 gives "#i42_img_overlay". An unmatched page leaves the target empty.
    ''' </summary>
    Public Sub doShowEZFPInformationMsg(ByVal msg As String, Optional ByVal typ As Integer = 0, Optional ByVal useEle As Boolean = False, Optional ByVal ID As String = "", Optional add As Boolean = False, Optional remove As Boolean = False)
        Dim dest_ele As String = ""
        If useEle Then
            Select Case typ
                Case 0
                    If bShowingVideoClips Or bShowingPlaylist Then
                        dest_ele = "#itmplay" & ID & "_img_overlay"
                    Else
                        Select Case iVideoPage
                            Case 0
                                dest_ele = "#cat_" & ID & "_img_overlay"
                            Case 1
                                dest_ele = "#f_" & ID & "_img_overlay"
                            Case 2
                                dest_ele = "#" & If(videoPageView = 3, "g", "") & ID & "_img_overlay"
                        End Select
                    End If
                Case 1
                    Select Case iImagePage
                        Case IMAGE_PAGE_CATEGORIES
                            dest_ele = "#cat_" & ID & "_img_overlay"
                        Case IMAGE_PAGE_FOLDERS
                            dest_ele = "#f_" & ID & "_img_overlay"
                        Case IMAGE_PAGE_IMAGES
                            dest_ele = "#" & If(imagePageView = 3, "g", "i") & ID & "_img_overlay"
                    End Select
            End Select
        End If
        ' A message beginning with "Added" always forces add to True, whatever the caller passed.
        If msg.StartsWith("Added") Then
            add = True
        End If
        ' Video messages go to WebBrowser3 while clips or a playlist are showing and to
        ' WebBrowser1 otherwise. Types other than 0 and 1 show nothing.
        Select Case typ
            Case 0
                doShowEZFPInfoMessage(msg, If(bShowingVideoClips Or bShowingPlaylist, WebBrowser3, WebBrowser1), True, dest_ele, add, remove)
            Case 1
                doShowEZFPInfoMessage(msg, WebBrowser2, True, dest_ele, add, remove)
        End Select
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and builds the next video page into the shared StringBuilder.
    ''' Cancellation is checked between the content, divider and footer steps. A cancelled run
    ''' clears the buffer so no partial page is left behind, and exceptions are swallowed.
    ''' </summary>
    Private Sub bgwLoadVideoPage_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadVideoPage.DoWork
        Try
            If IsNothing(g_videoDisplayObject.nextVideoPageHTML) Then
                g_videoDisplayObject.nextVideoPageHTML = New StringBuilder
            End If

            g_videoDisplayObject.nextVideoPageHTML.Clear()
            If bgwLoadVideoPage.CancellationPending Then
            Else
                doGenerateVideoPageContent(g_videoDisplayObject.nextVideoPageHTML, g_videoDisplayObject.page, True)
                If bgwLoadVideoPage.CancellationPending Then
                Else
                    doGenerateVideoPageDivider(g_videoDisplayObject.nextVideoPageHTML, g_videoDisplayObject.page)
                    If bgwLoadVideoPage.CancellationPending Then
                    Else
                        doGenerateVideoPageFooter(g_videoDisplayObject.nextVideoPageHTML, g_videoDisplayObject.page)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        If bgwLoadVideoPage.CancellationPending Then
            g_videoDisplayObject.nextVideoPageHTML.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Marks the prebuilt page as usable only if no cancellation was requested. A scroll that was
    ''' requested while the page was being built is then replayed for that page with the "All:"
    ''' prefix.
    ''' </summary>
    Private Sub bgwLoadVideoPage_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadVideoPage.RunWorkerCompleted
        If Not bgwLoadVideoPage.CancellationPending Then
            g_videoDisplayObject.hasValidCachePage = True
            If g_videoDisplayObject.pendingScrollAction Then
                g_videoDisplayObject.pendingScrollAction = False
                doScrollMore(1, "All:" & g_videoDisplayObject.page)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The image version builds only the page content, with no divider or footer, and follows the
    ''' same cancellation and clearing rules.
    ''' </summary>
    Private Sub bgwLoadImagePage_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoadImagePage.DoWork
        Try
            If IsNothing(g_imageDisplayObject.nextImagePageHTML) Then
                g_imageDisplayObject.nextImagePageHTML = New StringBuilder
            End If
            g_imageDisplayObject.nextImagePageHTML.Clear()
            If bgwLoadImagePage.CancellationPending Then
            Else
                doGenerateImagePageContent(g_imageDisplayObject.nextImagePageHTML, g_imageDisplayObject.page, True, False)
            End If
        Catch ex As Exception

        End Try
        If bgwLoadImagePage.CancellationPending Then
            g_imageDisplayObject.nextImagePageHTML.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the video handler, the pending scroll passes the page value without a prefix.
    ''' </summary>
    Private Sub bgwLoadImagePage_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwLoadImagePage.RunWorkerCompleted
        If Not bgwLoadImagePage.CancellationPending Then
            g_imageDisplayObject.hasValidCachePage = True
            If g_imageDisplayObject.pendingScrollAction Then
                g_imageDisplayObject.pendingScrollAction = False
                doScrollMore(1, g_imageDisplayObject.page)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Starts the duplicate video search from the menu.
    ''' </summary>
    Private Sub FindDuplicateVideosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FindDuplicateVideosToolStripMenuItem.Click
        doFindVidDuplicates()
    End Sub
End Class
