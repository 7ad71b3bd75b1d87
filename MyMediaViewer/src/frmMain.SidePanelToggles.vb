' Routes selections from the side folder/tag tree into per-mode checked-folder collections and
' starts the matching search, playlist, slideshow or favorites view, and collapses or expands the
' main form's side panels. Each panel toggle stores the current splitter distance in
' g_sidebarPanelSettings before sliding to EZFPPANELCOLLAPSED_WIDTH and fixing the splitter.
' Expanding unfixes the splitter and slides back to that stored distance, so a restore uses
' whatever the previous collapse saved. animatePanelSlide only moves the splitter visually. Every
' toggle then assigns the final SplitterDistance itself, so the end position holds even when
' animation is off or skipped.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.Entity
Imports System.Math
Imports System.Security.Permissions
Imports SharpCompress
Imports System.Data.SqlServerCe
Imports System.Xml.XPath
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports EazyFlixPix.BrowserExtension

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Auto Fill"

    ''' <summary>
    ''' The media cache is cleared first, then the checked set is updated, then a "select" event
    ''' runs the view for the node's class. Folder entries are stored as path, root and haschildren
    ''' joined by UDELIM. For example, "C:\Videos\Cats" with root "Videos" and no children becomes
    ''' "C:\Videos\Cats" &amp; UDELIM &amp; "Videos" &amp; UDELIM &amp; "False". The same path with
    ''' a different root or child flag is therefore a separate entry.
    ''' </summary>
    Public Sub doUpdateFolderSelected(ByVal activeNode As String, ByVal isselected As Boolean, ByVal extraclasses As String, ByVal haschildren As Boolean, ByVal rootnode As String, ByVal eventtype As String, ByVal key As String)
        '-- activenode is the full path
        '-- key is the database folderid value
        If mediaType = g_MODE_VIDEO Then
            ' Runs for every node class, including playlist nodes that leave the checked set
            ' untouched.
            doClearNavigationVideoDataCache()
            Select Case extraclasses
                Case "ezfpcustomplaylist"
                ' Search and favorite-type nodes replace folder filtering, so all checked folders
                ' are dropped and the display is updated with a count of 0.
                Case "ezfpcustomsearch", "ezfpcustomrecentsearch", "ezfpcustomfavorite", "ezfpcustomfavoritefolders", "ezfpcustomquickaccess"
                    vidcheckedfolders.Clear()
                    doUpdateFolderTagSelectedDisplay(vidcheckedfolders.Count, 1)
                Case Else
                    ' The category prefix keeps a category key distinct from a folder path with
                    ' the same text; it is stripped again when display text is derived below.
                    If extraclasses = "ezfpcustomcategory" Then
                        activeNode = EZFP_CATEGORY & activeNode
                    End If
                    If extraclasses.Contains("ezfpfolderonlyview") Then
                        ' In folder-only view the root passed in is replaced by one derived from
                        ' the path, after any category prefix has been added.
                        rootnode = doGetCategoryFromMediaPath(activeNode, g_MODE_VIDEO)
                    End If
                    activeNode &= UDELIM & rootnode & UDELIM & haschildren

                    Select Case isselected
                        Case True
                            ' The guards keep a repeated select from adding the same key twice and
                            ' a deselect from removing a key that is not there.
                            If vidcheckedfolders.Contains(activeNode) = False Then vidcheckedfolders.Add(activeNode, activeNode)
                        Case False
                            If vidcheckedfolders.Contains(activeNode) = True Then vidcheckedfolders.Remove(activeNode)
                    End Select
            End Select
        ElseIf mediaType = g_MODE_PICTURE Then
            ' Same handling as the video branch, with slideshow nodes in place of playlist nodes
            ' and the picture collection and cache.
            doClearNavigationImageDataCache()
            Select Case extraclasses
                Case "ezfpcustomslideshow"
                Case "ezfpcustomsearch", "ezfpcustomrecentsearch", "ezfpcustomfavorite", "ezfpcustomfavoritefolders", "ezfpcustomquickaccess"
                    piccheckedfolders.Clear()
                    doUpdateFolderTagSelectedDisplay(piccheckedfolders.Count, 1)
                Case Else
                    If extraclasses = "ezfpcustomcategory" Then
                        activeNode = EZFP_CATEGORY & activeNode
                    End If
                    If extraclasses.Contains("ezfpfolderonlyview") Then
                        rootnode = doGetCategoryFromMediaPath(activeNode, g_MODE_PICTURE)
                    End If
                    activeNode &= UDELIM & rootnode & UDELIM & haschildren

                    Select Case isselected
                        Case True
                            If piccheckedfolders.Contains(activeNode) = False Then piccheckedfolders.Add(activeNode, activeNode)
                        Case False
                            If piccheckedfolders.Contains(activeNode) = True Then piccheckedfolders.Remove(activeNode)
                    End Select
            End Select
        End If

        ' Only "select" does anything here; a "click" event falls through with no action.
        Select Case eventtype
            Case "select"
                ' Additional filters are cleared before any branch, whether the node was selected
                ' or deselected.
                doClearAllAdditionalSearchFilters(frmSettings.chkFolderTagSearchClearsOptions.Checked)

                Select Case mediaType
                    Case g_MODE_VIDEO
                        Select Case extraclasses
                            Case "ezfpcustomsearch"
                                ' Saved and recent searches act only on select. The key's letter
                                ' prefix is stripped to get the id, so "s12" gives 12. The last
                                ' argument is 0 for saved and 1 for recent searches.
                                If isselected = False Then Exit Select
                                clearSearchFilters()
                                doUserSelectVideoSearch(CInt(key.Replace("s", "")), 1, 0)
                            Case "ezfpcustomrecentsearch"
                                If isselected = False Then Exit Select
                                clearSearchFilters()
                                doUserSelectVideoSearch(CInt(key.Replace("r", "")), 1, 1)
                            Case "ezfpcustomplaylist"
                                If isselected = False Then Exit Select
                                doUserSelectPlaylist(CInt(key.Replace("p", "")), "")
                            Case "ezfpcustomfavorite"
                                ' Favorite nodes act on both select and deselect, since there is
                                ' no isselected check.
                                clearSearchFilters(, , True)
                                optVidOptions2.Checked = True
                            Case "ezfpcustomfavoritefolders"
                                clearSearchFilters(, , True)
                                ' The first argument is 1 for favorite folders and 2 for quick
                                ' access; the second is 0 here and 1 in the picture branch.
                                doShowFavorites(1, 0)
                            Case "ezfpcustomquickaccess"
                                clearSearchFilters(, , True)
                                doShowFavorites(2, 0)
                            Case Else
                                ' Plain folder and category nodes run the folder search on both
                                ' select and deselect, so results follow the remaining checked
                                ' set.
                                doUpdateFolderTagSelectedDisplay(vidcheckedfolders.Count, 1)
                                ' With exactly one checked folder, the display text is the last
                                ' path segment of the stored key with the category prefix removed.
                                ' For example, "C:\Videos\Cats" & UDELIM & … gives "Cats".
                                ' Collection index 1 is the first item.
                                If frmSettings.chkFolderTagSearchClearsOptions.Checked = True AndAlso vidcheckedfolders.Count = 1 Then
                                    g_selectedVidFolderNodeText = Split(vidcheckedfolders(1).ToString, UDELIM)(0)
                                    If g_selectedVidFolderNodeText.Contains("\") Then g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Substring(g_selectedVidFolderNodeText.LastIndexOf("\") + 1)
                                    g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Replace(EZFP_CATEGORY, "")
                                    g_selectedVidFolderNodeText = g_selectedVidFolderNodeText.Replace(UDELIM, "")
                                End If
                                doFolderSelectedSearch()
                        End Select
                    Case g_MODE_PICTURE
                        Select Case extraclasses
                            Case "ezfpcustomsearch"
                                If isselected = False Then Exit Select
                                clearSearchFilters()
                                doUserSelectImageSearch(CInt(key.Replace("s", "")), 0)
                            Case "ezfpcustomrecentsearch"
                                If isselected = False Then Exit Select
                                clearSearchFilters()
                                doUserSelectImageSearch(CInt(key.Replace("r", "")), 1)
                            Case "ezfpcustomslideshow"
                                If isselected = False Then Exit Select
                                doUserSelectSlideshow(CInt(key.Replace("i", "")))
                            Case "ezfpcustomfavorite"
                                clearSearchFilters(, , True)
                                doShowFavorites(0, 1)
                            Case "ezfpcustomfavoritefolders"
                                clearSearchFilters(, , True)
                                doShowFavorites(1, 1)
                            Case "ezfpcustomquickaccess"
                                clearSearchFilters(, , True)
                                doShowFavorites(2, 1)
                            Case Else
                                doUpdateFolderTagSelectedDisplay(piccheckedfolders.Count, 1)
                                ' The picture branch also hides the tag image before running the
                                ' folder search.
                                doHideTagImage()
                                If frmSettings.chkFolderTagSearchClearsOptions.Checked = True AndAlso piccheckedfolders.Count = 1 Then
                                    g_selectedPicFolderNodeText = Split(piccheckedfolders(1).ToString, UDELIM)(0)
                                    If g_selectedPicFolderNodeText.Contains("\") Then g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Substring(g_selectedPicFolderNodeText.LastIndexOf("\") + 1)
                                    g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Replace(EZFP_CATEGORY, "")
                                    g_selectedPicFolderNodeText = g_selectedPicFolderNodeText.Replace(UDELIM, "")
                                End If
                                doFolderSelectedSearch()
                        End Select
                End Select
            Case "click"
        End Select
    End Sub

#End Region

#Region "Form Controls"

    ''' <summary>
    ''' Collapsing saves the outer and inner splitter distances, slides the picture left panel to
    ''' the collapsed width and fixes it. Expanding releases it, slides back and restores the saved
    ''' distances.
    ''' </summary>
    Public Sub doToggleLeftSidePicturePanel(ByVal hideit As Boolean)
        Select Case hideit
            Case True
                g_sidebarPanelSettings.picLeftPanelDistance = SplitContainerPictures.SplitterDistance
                ' The inner folder/tag distance is saved only when that splitter is movable, so a
                ' fixed one keeps its earlier saved value.
                If splitPictureFolderTags.IsSplitterFixed = False Then
                    g_sidebarPanelSettings.picPanelDistance = splitPictureFolderTags.SplitterDistance
                End If

                ' Mask key 2 covers WebBrowser2 during the slide. No skip flag is passed, so only
                ' animatePanelSlide's own checks can skip it.
                Me.animatePanelSlide(SplitContainerPictures, g_sidebarPanelSettings.picLeftPanelDistance, EZFPPANELCOLLAPSED_WIDTH, , 2)

                g_sidebarPanelSettings.picLeftPanelCollapsed = True
                lblPictureLeftPanel.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate90FlipX)
                ToolTip1.SetToolTip(lblPictureLeftPanel, "expand")

                ' Set explicitly because the slide loop can stop one step short of the target.
                SplitContainerPictures.SplitterDistance = EZFPPANELCOLLAPSED_WIDTH
                SplitContainerPictures.IsSplitterFixed = True

            Case False
                g_sidebarPanelSettings.picLeftPanelCollapsed = False
                lblPictureLeftPanel.Image = getExpandCollapseImage(, RotateFlipType.Rotate270FlipX)
                ToolTip1.SetToolTip(lblPictureLeftPanel, "collapse")

                SplitContainerPictures.IsSplitterFixed = False

                Me.animatePanelSlide(SplitContainerPictures, EZFPPANELCOLLAPSED_WIDTH, g_sidebarPanelSettings.picLeftPanelDistance, , 2)

                ' The saved distance is reapplied exactly after the slide, which may not land on
                ' it.
                SplitContainerPictures.SplitterDistance = g_sidebarPanelSettings.picLeftPanelDistance
                If splitPictureFolderTags.IsSplitterFixed = False Then
                    splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                End If
        End Select
        pnlPictureLeftHeader.Refresh()
    End Sub

    ''' <summary>
    ''' The result is passed as the skipanimation argument, so True means the slide is skipped. For
    ''' type 0, 1000 visible items with 100 thumbs per page gives 900, which is not under 400, so it
    ''' returns True and the slide is skipped. For type 1, True needs a playlist showing with at
    ''' least 300 items. Any other type returns True.
    ''' </summary>
    Private Function allowPanelAnimate(ByVal typ As Integer) As Boolean
        Select Case typ
            Case 0 'vidpageitems, playeritems
                If g_VideoTotalVisibleItems - getTotalVidThumbsPerPage() < 400 Then
                    Return False
                Else
                    Return True
                End If
            Case 1 'playlist items
                If bShowingPlaylist = True And g_PlaylistParams.totalItems >= 300 Then
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Exits before masking when load is incomplete, skipping is requested or the slide setting is
    ''' off, so nothing is left masked. The step is 300 or forceIncrement, halved under one step and
    ''' doubled over two. For example, 250 to 20 is a distance of 230, giving a step of -150. The
    ''' loop visits 250 and 100, then stops before -50, and the caller then sets 20.
    ''' </summary>
    Private Sub animatePanelSlide(ByRef _split As SplitContainer, ByVal _start As Integer, ByVal _end As Integer, Optional ByVal forceIncrement As Integer = 0, Optional ByVal maskkey As Integer = 0, Optional ByVal skipanimation As Boolean = False)
        If bLoadInitComplete = False Then Exit Sub
        If skipanimation = True Then Exit Sub

        If frmSettings.chkMainPanelSlide.Checked = False Then Exit Sub

        Dim slideincrement As Integer, totdistance As Integer

        '--tboxvideoplayerinfo does NOT need mask 
        Select Case maskkey
            Case 1
                doMaskDisplayForNavigate(WebBrowser1, pnlVideoWeb, Me)
            Case 2
                doMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, Me)
            Case 0
                '--don't mask
        End Select

        slideincrement = 300
        If forceIncrement > 0 Then slideincrement = forceIncrement

        ' Distance is taken without sign so the step size is chosen the same way for collapsing
        ' and expanding.
        totdistance = Abs(_start - _end)

        'smaller movements need smaller multiples (speeds animation up)
        If totdistance < slideincrement Then
            slideincrement = CInt(slideincrement / 2)
        ElseIf totdistance > slideincrement * 2 Then
            slideincrement = slideincrement * 2
        End If
        If _start > _end Then
            ' A negative step makes the For loop count down when collapsing toward a smaller
            ' distance.
            slideincrement = slideincrement * -1
        End If

        For ix As Integer = _start To _end Step slideincrement
            ' Each step is checked against the end value in the direction of travel before it is
            ' applied, so the splitter is never set past the target.
            If _start > _end Then
                If ix >= _end Then
                Else
                    Exit For
                End If
            Else
                If ix <= _end Then
                Else
                    Exit For
                End If
            End If
            _split.SplitterDistance = ix
            DoEvents(False)
        Next

        ' Unmasks only what the matching mask key masked above; key 0 was never masked.
        Select Case maskkey
            Case 0
            Case 1
                doUnMaskDisplayForNavigate(WebBrowser1, pnlVideoWeb, , , False)
            Case 2
                doUnMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, , , False)
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the picture toggle for SplitContainer3 with mask key 1. The slide is skipped when
    ''' allowPanelAnimate(0) reports a large video item count.
    ''' </summary>
    Public Sub doToggleLeftSideVideoPanel(ByVal hideit As Boolean)
        Select Case hideit
            Case True
                g_sidebarPanelSettings.vidLeftPanelDistance = SplitContainer3.SplitterDistance
                ' As with pictures, a fixed inner splitter keeps its earlier saved distance.
                If splitVideoFolderTags.IsSplitterFixed = False Then
                    g_sidebarPanelSettings.vidPanelDistance = splitVideoFolderTags.SplitterDistance
                End If

                Me.animatePanelSlide(SplitContainer3, g_sidebarPanelSettings.vidLeftPanelDistance, EZFPPANELCOLLAPSED_WIDTH, , 1, Me.allowPanelAnimate(0))

                g_sidebarPanelSettings.vidLeftPanelCollapsed = True
                lblVideoLeftPanel.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate90FlipX)
                ToolTip1.SetToolTip(lblVideoLeftPanel, "expand")

                SplitContainer3.SplitterDistance = EZFPPANELCOLLAPSED_WIDTH
                SplitContainer3.IsSplitterFixed = True
            Case False
                g_sidebarPanelSettings.vidLeftPanelCollapsed = False
                lblVideoLeftPanel.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate270FlipX)
                ToolTip1.SetToolTip(lblVideoLeftPanel, "collapse")

                SplitContainer3.IsSplitterFixed = False

                Me.animatePanelSlide(SplitContainer3, EZFPPANELCOLLAPSED_WIDTH, g_sidebarPanelSettings.vidLeftPanelDistance, , 1, Me.allowPanelAnimate(0))

                SplitContainer3.SplitterDistance = g_sidebarPanelSettings.vidLeftPanelDistance
                If splitVideoFolderTags.IsSplitterFixed = False Then
                    splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                End If
        End Select
        pnlVideoLeftHeader.Refresh()
    End Sub

    ''' <summary>
    ''' The scenes panel sits on the right, so its size is saved as Panel2's width and turned into a
    ''' splitter distance by subtracting it from SplitContainer1.Width. For example, a width of 1200
    ''' with a panel 300 wide gives a slide starting at 900. The step is forced to 300.
    ''' </summary>
    Public Sub doToggleScenesVideoPanel(ByVal hideit As Boolean)
        Select Case hideit
            Case True
                g_sidebarPanelSettings.vidScenesPanelDistance = splitVideoWeb.Panel2.Width

                Me.animatePanelSlide(splitVideoWeb, SplitContainer1.Width - g_sidebarPanelSettings.vidScenesPanelDistance, SplitContainer1.Width - EZFPPANELCOLLAPSED_WIDTH, 300, 1, Me.allowPanelAnimate(0))

                g_sidebarPanelSettings.vidScenesPanelCollapsed = True
                lblVidScenesHeaderEC.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate270FlipX)
                ToolTip1.SetToolTip(lblVidScenesHeaderEC, "expand")

                ' Collapsed position leaves EZFPPANELCOLLAPSED_WIDTH pixels for the scenes panel
                ' on the right edge.
                splitVideoWeb.SplitterDistance = SplitContainer1.Width - EZFPPANELCOLLAPSED_WIDTH
                splitVideoWeb.IsSplitterFixed = True
            Case False
                g_sidebarPanelSettings.vidScenesPanelCollapsed = False
                lblVidScenesHeaderEC.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate90FlipX)
                ToolTip1.SetToolTip(lblVidScenesHeaderEC, "collapse")

                splitVideoWeb.IsSplitterFixed = False

                Me.animatePanelSlide(splitVideoWeb, SplitContainer1.Width - EZFPPANELCOLLAPSED_WIDTH, SplitContainer1.Width - g_sidebarPanelSettings.vidScenesPanelDistance, 300, 1, Me.allowPanelAnimate(0))


                ' A non-positive distance is not applied, as when the container is now narrower
                ' than the saved panel width.
                If SplitContainer1.Width - g_sidebarPanelSettings.vidScenesPanelDistance > 0 Then
                    splitVideoWeb.SplitterDistance = SplitContainer1.Width - g_sidebarPanelSettings.vidScenesPanelDistance
                End If

                ' Expanding regenerates scenes for the current item. Clip view uses the clip's ID.
                ' Playlist view uses the selected clip's video id only if that key exists.
                ' Otherwise one selected video is used, but only when the embedded player is
                ' hidden.
                If bShowingVideoClips = True Then
                    doVideoScenes_Generate(g_VideoClipvideoProps.ID, True)
                ElseIf bShowingPlaylist = True Then
                    If IsNothing(g_ezfpVideoObject) = False AndAlso g_ezfpVideoObject.ContainsKey(selectedVideoClipKey) = True Then
                        doVideoScenes_Generate(g_ezfpVideoObject(selectedVideoClipKey).videoid, True)
                    End If
                Else
                    If g_videoSelectedParams.Count = 1 Then
                        If frmEmbeddedWMP.Visible = True Then
                        Else
                            doVideoScenes_Generate(g_videoSelectedParams.Values(0).ID, True)
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Toggles the info panel inside frmEmbeddedWMP. Mask key 0 means no browser is masked, and no
    ''' skip flag is passed.
    ''' </summary>
    Public Sub doTogglePlayerVideoInfoPanel(ByVal hideit As Boolean)
        Select Case hideit
            Case True
                g_sidebarPanelSettings.playerVideoInfoPanelDistance = frmEmbeddedWMP.PlayerSplitContainer.SplitterDistance

                Me.animatePanelSlide(frmEmbeddedWMP.PlayerSplitContainer, g_sidebarPanelSettings.playerVideoInfoPanelDistance, EZFPPANELCOLLAPSED_WIDTH, , 0)

                g_sidebarPanelSettings.playerVideoInfoPanelCollapsed = True
                frmEmbeddedWMP.cbVideoInfoEC.Image = getExpandCollapseImage(, System.Drawing.RotateFlipType.Rotate90FlipX)
                frmEmbeddedWMP.ToolTip1.SetToolTip(frmEmbeddedWMP.cbVideoInfoEC, "expand")

                frmEmbeddedWMP.PlayerSplitContainer.SplitterDistance = EZFPPANELCOLLAPSED_WIDTH
                frmEmbeddedWMP.PlayerSplitContainer.IsSplitterFixed = True
            Case False
                g_sidebarPanelSettings.playerVideoInfoPanelCollapsed = False
                frmEmbeddedWMP.cbVideoInfoEC.Image = getExpandCollapseImage(, RotateFlipType.Rotate270FlipX)
                frmEmbeddedWMP.ToolTip1.SetToolTip(frmEmbeddedWMP.cbVideoInfoEC, "collapse")

                frmEmbeddedWMP.PlayerSplitContainer.IsSplitterFixed = False
                ' Split1's second panel is uncollapsed before the slide so the info area is shown
                ' while it expands.
                frmEmbeddedWMP.Split1.Panel2Collapsed = False

                Me.animatePanelSlide(frmEmbeddedWMP.PlayerSplitContainer, EZFPPANELCOLLAPSED_WIDTH, g_sidebarPanelSettings.playerVideoInfoPanelDistance, , 0)

                frmEmbeddedWMP.PlayerSplitContainer.SplitterDistance = g_sidebarPanelSettings.playerVideoInfoPanelDistance
                ' The info page is rebuilt only on expand, after the final distance is set.
                frmEmbeddedWMP.doBuildPlayerMediaInfoPage()
        End Select

        ' The info panel is refreshed after both collapse and expand.
        frmEmbeddedWMP.pnlVideoInfo.Refresh()
    End Sub

#End Region

End Class
