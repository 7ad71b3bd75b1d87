' Collapses and expands the main form's sidebar and player panels by sliding SplitContainer
' splitters between a remembered distance and the collapsed width, and records each panel's state
' in g_sidebarPanelSettings so the next call knows which way to go. doExpandCollapseTree is the
' single entry point: mtype picks the video or image side and dType picks the panel, either
' handing off to a toggle method or working directly on the splitter that is shared by the folder
' and tag trees. Each collapse saves the current splitter position before moving it, and each
' expand restores that saved value. The same code also updates header captions with selection
' counts, opens a folder in Explorer, and turns cached image subfolders into a JSON node list
' written to a temp file.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class frmMain : Inherits EZFPExtendedForm : Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' hideit True collapses the player scenes panel and False restores it; the saved width is what
    ''' lets a later show return the panel to the size the user left it at.
    ''' </summary>
    Public Sub doTogglePlayerScenesVideoPanel(hideit As Boolean)
        Select Case hideit
            Case True
                '//HIDE
                g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance = frmEmbeddedWMP.Split1.Panel2.Width
                animatePanelSlide(frmEmbeddedWMP.Split1, frmEmbeddedWMP.Split1.Width - g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance, frmEmbeddedWMP.Split1.Width - EZFPPANELCOLLAPSED_WIDTH, 300, 0, allowPanelAnimate(1))
                g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed = True

                frmEmbeddedWMP.cbVideoScenesClipsEC.Image = getExpandCollapseImage(0, RotateFlipType.Rotate270FlipX)
                frmEmbeddedWMP.ToolTip1.SetToolTip(frmEmbeddedWMP.cbVideoScenesClipsEC, "expand")
                ' The end position is set directly after the slide, so the panel ends collapsed
                ' whatever the slide call did.
                frmEmbeddedWMP.Split1.SplitterDistance = (frmEmbeddedWMP.Split1.Width - EZFPPANELCOLLAPSED_WIDTH)
                ' Fixing the splitter stops the user from dragging the collapsed panel open
                ' without the flag and button changing as well.
                frmEmbeddedWMP.Split1.IsSplitterFixed = True
            Case False
                '//SHOW
                g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed = False
                frmEmbeddedWMP.cbVideoScenesClipsEC.Image = getExpandCollapseImage(0, RotateFlipType.Rotate90FlipX)
                frmEmbeddedWMP.ToolTip1.SetToolTip(frmEmbeddedWMP.cbVideoScenesClipsEC, "collapse")
                ' The splitter is unfixed and the outer container's Panel1 shown before sliding,
                ' so the panel can open to its saved width.
                frmEmbeddedWMP.Split1.IsSplitterFixed = False
                frmEmbeddedWMP.PlayerSplitContainer.Panel1Collapsed = False
                animatePanelSlide(frmEmbeddedWMP.Split1, (frmEmbeddedWMP.Split1.Width - EZFPPANELCOLLAPSED_WIDTH), (frmEmbeddedWMP.Split1.Width - g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance), 300, 0, allowPanelAnimate(1))
                ' If the saved width is not less than the current Split1.Width, the distance would
                ' be zero or negative, which SplitContainer rejects. For example, width 600 with
                ' saved 700 gives -100, so the step is skipped.
                If ((frmEmbeddedWMP.Split1.Width - g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance) > 0) Then
                    frmEmbeddedWMP.Split1.SplitterDistance = (frmEmbeddedWMP.Split1.Width - g_sidebarPanelSettings.playerVideoScenesClipsPanelDistance)
                End If
                ' Scenes are rebuilt only when the scene browser is visible and was last built for
                ' a different movie than EZFPGlobalMovieID, so reopening on the same movie does
                ' not regenerate them.
                If (frmEmbeddedWMP.wbVideoScenes.Visible AndAlso Not g_VideoSceneID = EZFPGlobalMovieID) Then
                    frmEmbeddedWMP.doWebNavVideoScene = True
                    doVideoScenes_Generate(EZFPGlobalMovieID, True, True, False, True)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' mtype 0 is video and 1 is image. dType 0 is the left panel, 1 the folder tree, 2 the tag
    ''' tree, and 3 to 5 are video-only panels. Values outside these cases do nothing.
    ''' </summary>
    Public Sub doExpandCollapseTree(mtype As Integer, Optional dType As Integer = 0)
        Select Case mtype
            Case 0 'video
                Select Case dType
                    Case 0
                        ' The stored flag decides direction: a collapsed panel is expanded and an
                        ' open one collapsed.
                        If g_sidebarPanelSettings.vidLeftPanelCollapsed Then
                            doToggleLeftSideVideoPanel(False)
                        Else
                            doToggleLeftSideVideoPanel(True)
                        End If
                        ' Repaints the header so it reflects the new left panel state.
                        pnlVideoLeftHeader.Refresh()
                        Exit Sub
                    Case 1
                        ' Folders and tags share splitVideoFolderTags, and a fixed splitter means
                        ' one of them is collapsed. If tags are collapsed and folders open, tags
                        ' are first restored to the saved distance; the splitter is then unfixed,
                        ' so the Select below collapses folders, swapping which tree is hidden.
                        If g_sidebarPanelSettings.vidTagsCollapsed And Not g_sidebarPanelSettings.vidFoldersCollapsed Then
                            g_sidebarPanelSettings.vidTagsCollapsed = False
                            lblVidTagsHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                            ToolTip1.SetToolTip(lblVidTagsHeaderEC, "collapse")
                            splitVideoFolderTags.IsSplitterFixed = False
                            splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                        End If
                        ' After the step above, a fixed splitter means folders are collapsed (so
                        ' expand them), and an unfixed one means both are open (so collapse
                        ' folders).
                        Select Case splitVideoFolderTags.IsSplitterFixed
                            Case True
                                g_sidebarPanelSettings.vidFoldersCollapsed = False
                                lblVidFoldersHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblVidFoldersHeaderEC, "collapse")
                                splitVideoFolderTags.IsSplitterFixed = False
                                ' FixedPanel.None lets both trees resize proportionally again once
                                ' neither is collapsed.
                                splitVideoFolderTags.FixedPanel = FixedPanel.None
                                animatePanelSlide(splitVideoFolderTags, EZFPPANELCOLLAPSED_WIDTH, g_sidebarPanelSettings.vidPanelDistance, 100, 0, False)
                                splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                            Case False
                                ' The user's current split is saved before collapsing, so the
                                ' expand branch and the tag toggle can restore it.
                                g_sidebarPanelSettings.vidPanelDistance = splitVideoFolderTags.SplitterDistance
                                animatePanelSlide(splitVideoFolderTags, g_sidebarPanelSettings.vidPanelDistance, EZFPPANELCOLLAPSED_WIDTH, 100, 0, False)
                                g_sidebarPanelSettings.vidFoldersCollapsed = True
                                lblVidFoldersHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblVidFoldersHeaderEC, "expand")
                                splitVideoFolderTags.SplitterDistance = EZFPPANELCOLLAPSED_WIDTH
                                ' FixedPanel.Panel1 keeps the collapsed folder header at its small
                                ' size when the container resizes.
                                splitVideoFolderTags.FixedPanel = FixedPanel.Panel1
                                splitVideoFolderTags.IsSplitterFixed = True
                        End Select

                    Case 2
                        ' Mirror of the folder case: collapsed folders are reopened first, so
                        ' clicking the tag header while folders are hidden swaps the collapsed
                        ' tree to tags.
                        If g_sidebarPanelSettings.vidFoldersCollapsed And Not g_sidebarPanelSettings.vidTagsCollapsed Then
                            g_sidebarPanelSettings.vidFoldersCollapsed = False
                            lblVidFoldersHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                            ToolTip1.SetToolTip(lblVidFoldersHeaderEC, "collapse")
                            splitVideoFolderTags.IsSplitterFixed = False
                            splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                        End If
                        Select Case splitVideoFolderTags.IsSplitterFixed
                            Case True
                                g_sidebarPanelSettings.vidTagsCollapsed = False
                                lblVidTagsHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblVidTagsHeaderEC, "collapse")
                                splitVideoFolderTags.FixedPanel = FixedPanel.None
                                splitVideoFolderTags.IsSplitterFixed = False
                                ' The collapsed tag position pushes the splitter down until only
                                ' the tag header shows. For example, MoviePanel.Height 600, header
                                ' 24 and SplitterWidth 4 give 572.
                                animatePanelSlide(splitVideoFolderTags, (MoviePanel.Height - pnlVidTagsHeader.Height - splitVideoFolderTags.SplitterWidth), g_sidebarPanelSettings.vidPanelDistance, 100, 0, False)
                                splitVideoFolderTags.SplitterDistance = g_sidebarPanelSettings.vidPanelDistance
                            Case False
                                g_sidebarPanelSettings.vidPanelDistance = splitVideoFolderTags.SplitterDistance
                                animatePanelSlide(splitVideoFolderTags, g_sidebarPanelSettings.vidPanelDistance, (MoviePanel.Height - pnlVidTagsHeader.Height - splitVideoFolderTags.SplitterWidth), 100, 0, False)
                                g_sidebarPanelSettings.vidTagsCollapsed = True
                                lblVidTagsHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblVidTagsHeaderEC, "expand")
                                splitVideoFolderTags.SplitterDistance = (MoviePanel.Height - pnlVidTagsHeader.Height - splitVideoFolderTags.SplitterWidth)
                                ' FixedPanel.Panel2 holds the collapsed tag header at its height
                                ' while the folder tree takes any resize.
                                splitVideoFolderTags.FixedPanel = FixedPanel.Panel2
                                splitVideoFolderTags.IsSplitterFixed = True
                        End Select

                    ' Cases 3 to 5 only choose a direction from the stored flag and hand the work
                    ' to each panel's own toggle method.
                    Case 3
                        If g_sidebarPanelSettings.vidScenesPanelCollapsed Then
                            doToggleScenesVideoPanel(False)
                        Else
                            doToggleScenesVideoPanel(True)
                        End If

                    Case 4
                        If g_sidebarPanelSettings.playerVideoInfoPanelCollapsed Then
                            doTogglePlayerVideoInfoPanel(False)
                        Else
                            doTogglePlayerVideoInfoPanel(True)
                        End If

                    Case 5
                        If g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed Then
                            doTogglePlayerScenesVideoPanel(False)
                        Else
                            doTogglePlayerScenesVideoPanel(True)
                        End If
                End Select
            ' The image side repeats video cases 0 to 2 with the picture splitter, headers and
            ' settings; it has no scenes or player panels.
            Case 1 'image
                Select Case dType
                    Case 0
                        If g_sidebarPanelSettings.picLeftPanelCollapsed Then
                            doToggleLeftSidePicturePanel(False)
                        Else
                            doToggleLeftSidePicturePanel(True)
                        End If
                        ' Repaints the picture header so it reflects the new left panel state.
                        pnlPictureLeftHeader.Refresh()
                        Exit Sub
                    Case 1
                        ' Same swap rule as the video folder case, applied to
                        ' splitPictureFolderTags and picPanelDistance.
                        If g_sidebarPanelSettings.picTagsCollapsed And Not g_sidebarPanelSettings.picFoldersCollapsed Then
                            g_sidebarPanelSettings.picTagsCollapsed = False
                            lblPicTagsHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                            ToolTip1.SetToolTip(lblPicTagsHeaderEC, "collapse")
                            splitPictureFolderTags.IsSplitterFixed = False
                            splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                        End If
                        Select Case splitPictureFolderTags.IsSplitterFixed
                            Case True
                                g_sidebarPanelSettings.picFoldersCollapsed = False
                                lblPicFoldersHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblPicFoldersHeaderEC, "collapse")
                                splitPictureFolderTags.IsSplitterFixed = False
                                splitPictureFolderTags.FixedPanel = FixedPanel.None
                                animatePanelSlide(splitPictureFolderTags, EZFPPANELCOLLAPSED_WIDTH, g_sidebarPanelSettings.picPanelDistance, 100, 0, False)
                                splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                            Case False
                                ' The current picture split is saved so expanding either tree
                                ' returns to it.
                                g_sidebarPanelSettings.picPanelDistance = splitPictureFolderTags.SplitterDistance
                                animatePanelSlide(splitPictureFolderTags, g_sidebarPanelSettings.picPanelDistance, EZFPPANELCOLLAPSED_WIDTH, 100, 0, False)
                                g_sidebarPanelSettings.picFoldersCollapsed = True
                                lblPicFoldersHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblPicFoldersHeaderEC, "expand")
                                splitPictureFolderTags.FixedPanel = FixedPanel.Panel1
                                splitPictureFolderTags.SplitterDistance = EZFPPANELCOLLAPSED_WIDTH
                                splitPictureFolderTags.IsSplitterFixed = True
                        End Select

                    Case 2
                        ' If folders are collapsed while tags are open, folders are reopened
                        ' before the tag tree is collapsed.
                        If g_sidebarPanelSettings.picFoldersCollapsed And Not g_sidebarPanelSettings.picTagsCollapsed Then
                            g_sidebarPanelSettings.picFoldersCollapsed = False
                            lblPicFoldersHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                            ToolTip1.SetToolTip(lblPicFoldersHeaderEC, "collapse")
                            splitPictureFolderTags.IsSplitterFixed = False
                            splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                        End If
                        Select Case splitPictureFolderTags.IsSplitterFixed
                            Case True
                                g_sidebarPanelSettings.picTagsCollapsed = False
                                lblPicTagsHeaderEC.Image = getExpandCollapseImage(0, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblPicTagsHeaderEC, "collapse")
                                splitPictureFolderTags.IsSplitterFixed = False
                                splitPictureFolderTags.FixedPanel = FixedPanel.None
                                ' Expands tags from the collapsed position, computed from
                                ' PicturePanel and the picture tag header height.
                                animatePanelSlide(splitPictureFolderTags, (PicturePanel.Height - pnlPicTagsHeader.Height - splitPictureFolderTags.SplitterWidth), g_sidebarPanelSettings.picPanelDistance, 100, 0, False)
                                splitPictureFolderTags.SplitterDistance = g_sidebarPanelSettings.picPanelDistance
                            Case False
                                g_sidebarPanelSettings.picPanelDistance = splitPictureFolderTags.SplitterDistance
                                animatePanelSlide(splitPictureFolderTags, g_sidebarPanelSettings.picPanelDistance, (PicturePanel.Height - pnlPicTagsHeader.Height - splitPictureFolderTags.SplitterWidth), 100, 0, False)
                                g_sidebarPanelSettings.picTagsCollapsed = True
                                lblPicTagsHeaderEC.Image = getExpandCollapseImage(1, RotateFlipType.RotateNoneFlipNone)
                                ToolTip1.SetToolTip(lblPicTagsHeaderEC, "expand")
                                splitPictureFolderTags.SplitterDistance = PicturePanel.Height - pnlPicTagsHeader.Height - splitPictureFolderTags.SplitterWidth
                                splitPictureFolderTags.FixedPanel = FixedPanel.Panel2
                                splitPictureFolderTags.IsSplitterFixed = True
                        End Select

                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Builds a header caption from the selection count for the form's current mediaType; dType 1
    ''' is the library header and 2 the tag header. For example, video with 3 selected and dType 1
    ''' gives "Video Library (3 selected)". The text goes into the panel's Tag, and Refresh forces a
    ''' repaint.
    ''' </summary>
    Public Sub doUpdateFolderTagSelectedDisplay(selected As Integer, dType As Integer)
        ' Zero or a negative count gives no suffix, so the caption falls back to the bare title.
        Dim selectedtext As String = IIf(selected > 0, " (" & selected & " selected)", "")
        Select Case mediaType
            Case EZFPMediaTypeEnum.vid
                Select Case dType
                    Case 1
                        pnlVidFoldersHeader.Tag = "Video Library" & selectedtext
                        pnlVidFoldersHeader.Refresh()
                    Case 2
                        pnlVidTagsHeader.Tag = "Tags" & selectedtext
                        pnlVidTagsHeader.Refresh()
                End Select
            Case EZFPMediaTypeEnum.pic
                Select Case dType
                    Case 1
                        pnlPicFoldersHeader.Tag = "Image Library" & selectedtext
                        pnlPicFoldersHeader.Refresh()
                    Case 2
                        pnlPicTagsHeader.Tag = "Tags" & selectedtext
                        pnlPicTagsHeader.Refresh()
                End Select
        End Select
    End Sub

    Public Sub doOpenFolderNodeInExplorer(foldernode As String)
        ' Only paths that exist as directories are opened; for anything else nothing happens.
        If Directory.Exists(foldernode) Then
            System.Diagnostics.Process.Start("explorer.exe", foldernode)
        End If
    End Sub

#Region "Folder Pic/device stuff"
    ''' <summary>
    ''' Builds the child folder nodes of activeNode as a JSON array and writes it to
    ''' picfoldersource.json under LocalAppDataTempFolder. For activeNode "Image Folders" the list
    ''' is not rebuilt, and the entries already in imageFoldersOnly_subfolderDirList are emitted.
    ''' </summary>
    Public Sub imageFoldersOnly_doFolderPicExpandedOLD(activeNode As String, mtype As Integer)
        Dim selectednodename As String, selvalue As String, selectedID As String
        Dim sb2 As New StringBuilder
        If activeNode <> "Image Folders" Then
            ' The shared subfolder list is cleared here and refilled below, so it always describes
            ' the last node rebuilt.
            gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Clear()
            Dim sc As New ArrayList

            For Each container As String In gEZFP_MediaFolderCache.imageFoldersOnly_completefolderList
                ' The prefix match is case-insensitive and includes a trailing separator, so
                ' "C:\Pics" matches "C:\Pics\2020" but not "C:\Pictures".
                If LCase(container).StartsWith(LCase(activeNode & If(activeNode.EndsWith("\") OrElse activeNode.EndsWith("/"), "", "\"))) Then

                    ' Removes the first occurrence of the node prefix, leaving a relative
                    ' remainder such as "2020\Summer".
                    Dim s As String = Replace(container, activeNode & If(activeNode.EndsWith("\"), "", "\"), "", 1, 1, CompareMethod.Text)
                    ' An empty remainder (the node itself) and names already present, compared
                    ' case-insensitively, are skipped.
                    If (s.Trim.Length > 0) AndAlso Not ArrayListContainsIgnoreCase(sc, s) Then sc.Add(s)

                End If

            Next

            ' For device nodes with exactly one descendant the list is cleared, so the directory
            ' fallback below fills it instead.
            If sc.Count = 1 And mtype.Equals(EZFPMediaTypeEnum.pic_device) Then
                sc.Clear()
            Else
                ' After doCombineFolders, each name is made absolute again and stored as path,
                ' UDELIM, then "1" or "0" from doesFolderHaveSubFolders.
                sc = doCombineFolders(sc, activeNode)
                For Each fld As String In sc
                    fld = activeNode & If(activeNode.EndsWith("\"), "", "\") & fld
                    gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Add(fld & UDELIM & If(doesFolderHaveSubFolders(fld, mtype), "1", "0"))
                Next
            End If

            ' When nothing was found in the cache, GetFolderDirectories fills the list from
            ' activeNode. The final sort orders entries by their full path text.
            If gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Count = 0 Then GetFolderDirectories(activeNode, gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList, 1)
            gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Sort()
        End If
        selectednodename = ""
        selvalue = ""
        selectedID = ""
        If gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Count > 0 Then
            For Each s As String In gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList
                Dim ss As String()
                ' Each entry splits on UDELIM into the path at index 0 and the subfolder flag at
                ' index 1.
                ss = Split(s, UDELIM)
                selectednodename = ss(0)
                ' A trailing backslash is trimmed except on a drive root, so "D:\" stays intact.
                If selectednodename.EndsWith("\") AndAlso Not isFolderRootDrive(selectednodename) Then
                    selectednodename = selectednodename.Substring(0, selectednodename.Length - 1)
                End If

                ' Each new object first closes the previous one with " }, "; the closing " } "
                ' after the loop ends the last object, and an empty list writes "[]".
                If sb2.Length > 0 Then sb2.Append(" }, ")
                ' Backslashes are doubled so the path stays valid inside a JSON string.
                selvalue = Replace(selectednodename, "\", "\\")

                ' Below a non-root node, a known folder reuses its ID from gFolderNodeIDs so its
                ' key stays stable. Otherwise, and always at the root, the key comes from
                ' stripCharacters on the path.
                If activeNode <> EZFP_ROOT_FOLDER Then
                    If gFolderNodeIDs.ContainsKey(selectednodename) Then
                        selectedID = gFolderNodeIDs(selectednodename)
                    Else
                        selectedID = stripCharacters(selectednodename)
                    End If
                Else
                    selectedID = stripCharacters(selectednodename)

                End If

                ' Under "Image Folders" the title is the full escaped path. Elsewhere the
                ' activeNode prefix is removed, so "C:\Pics\2020" under "C:\Pics" shows as "2020".
                ' The tooltip always holds the full path.
                sb2.Append("{ ""key"": """ & selectedID & """, ""title"": """ & _
                           IIf(activeNode = "Image Folders", selvalue, Replace(selectednodename.Replace(activeNode & If(activeNode.EndsWith("\"), "", "\"), ""), "\", "\\")) & """, ""tooltip"": """ & selvalue & """, ""folder"": true")
                sb2.Append(",  ""extraClasses"": ""ezfpcustomfolder ezfpselect ezfpfolderonlyview""")
                ' Entries whose flag is above zero are marked lazy, so the tree knows the folder
                ' has children to load on expand.
                If CInt(ss(1)) > 0 Then
                    sb2.Append(", ""lazy"": true")
                End If

            Next
        End If
        If sb2.Length > 0 Then sb2.Append(" } ")
        QuickWriteFile(LocalAppDataTempFolder & "\picfoldersource.json", "[" & sb2.ToString & "]", False, False)

        ' Only when the root folder is built is the folder web page regenerated from the new file.
        If activeNode.Equals(EZFP_ROOT_FOLDER) Then doBuildFolderWebPage(mtype, True)
    End Sub

#End Region '//end folder stuff

End Class
