' Applies one named theme color to the running program and returns whether a recognized color
' branch ran. The caller passes a key and a hex string without the leading '#'. The key is matched
' without regard to case, and the color is parsed once into newColor. Each branch stores the
' string in the shared g_programColors object, repaints controls on frmMain, frmEmbeddedWMP,
' frmMaxPic and this settings form, and regenerates recolored PNG files under LocalAppDataFolder.
' Most branches raise the shared colorsUpdated flag. Unless bypassUpdateConfig is set, the key and
' value are then written to configuration, whether or not anything changed.
Imports System.IO

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' pObj selects which color slot to update and pColor is its new hex value, for example
    ''' "FF8000". forcechange defaults to True, so by default every branch runs even when the stored
    ''' value already equals pColor. Pass False to skip work for unchanged colors.
    ''' bypassUpdateImageColors only affects the cimagecolor branch, where it skips
    ''' updateImageColors but still rewrites that branch's image files. No Try block is present, so
    ''' any exception from parsing, file I/O or a helper leaves the method partway through, with
    ''' later steps and the configuration write not done.
    ''' </summary>
    Public Function updateProgramColors(pObj As String, pColor As String, Optional forcechange As Boolean = True, Optional bypassUpdateImageColors As Boolean = False) As Boolean
        ' Stays False unless a recognized branch passes its comparison or is forced. Unknown keys
        ' and unchanged values with forcechange False therefore return False.
        Dim result As Boolean = False
        ' The rating color key returns False at once. It is rejected before the transition images
        ' are cleared and before the configuration write, so nothing is stored or repainted for
        ' it.
        If LCase(pObj).Equals("cratingcolor") Then
            Return result
        End If
        ' Runs for every key that reaches this point, including unknown keys and values that turn
        ' out to be unchanged. The transition images are cleared before any color work starts.
        frmMain.doClearImageTransitionImages()
        ' The '#' is added here, so pColor must be plain hex digits. For "FF8000" this gives
        ' R=255, G=128, B=0. An unparsable string throws at this point, before any branch runs and
        ' before the configuration is written.
        Dim newColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml("#" & pColor)

        ' LCase makes the match case-insensitive, so "cPageBackcolor" and "CPAGEBACKCOLOR" reach
        ' the same branch. Keys with no matching Case fall through to the configuration write with
        ' result still False.
        Select Case LCase(pObj)
            Case "clightboxhighlightforecolor"
                ' Each branch uses the same guard. With forcechange False and a stored value of
                ' "FFFFFF", passing "FFFFFF" makes both operands False, so the branch is skipped
                ' and result stays False.
                If (g_programColors.cLightboxHighlightForeColor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cLightboxHighlightForeColor = pColor
                    colorsUpdated = True
                End If
            Case "cimagecolor"
                If (g_programColors.cImageColor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cImageColor = pColor
                    ' Only the updateImageColors call is skipped when bypassing; the six image
                    ' files below are regenerated either way.
                    If Not bypassUpdateImageColors Then
                        updateImageColors()
                    End If

                    ' Each doRecolorImage call replaces one source color in an embedded resource
                    ' with newColor and writes the result as a PNG. This first file is saved
                    ' directly over any existing copy, without the KillFiles call the following
                    ' files use.
                    Using oBitmap = doRecolorImage(My.Resources.favorite_folder, System.Drawing.ColorTranslator.FromHtml("#ffffff"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\favorite-folder-on.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' This call matches a different source color and passes different numeric
                    ' arguments from its neighbours; these must match what doRecolorImage expects
                    ' for this resource.
                    Using oBitmap = doRecolorImage(My.Resources.empty_folder, System.Drawing.ColorTranslator.FromHtml("#04AEDA"), newColor, 100, 100, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        ' The existing file is removed before the new bitmap is saved to the same
                        ' path, so the Save writes a fresh file.
                        KillFiles(LocalAppDataFolder & "\graphics\empty-folder.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\empty-folder.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.empty_tag, System.Drawing.ColorTranslator.FromHtml("#000000"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\empty-tag.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\empty-tag.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.person, System.Drawing.ColorTranslator.FromHtml("#50A0D9"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\person.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\person.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.folder_placeholder, System.Drawing.ColorTranslator.FromHtml("#1B2838"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\folder-placeholder.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\folder-placeholder.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' The mp3 thumbnail path comes from the EZFP_THUMBNAIL_MP3_LOCAL constant
                    ' rather than a path built here. The same constant is used for both the delete
                    ' and the save.
                    Using oBitmap = doRecolorImage(My.Resources.mp3, System.Drawing.ColorTranslator.FromHtml("#000000"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(EZFP_THUMBNAIL_MP3_LOCAL, False)
                        oBitmap.Save(getNativePath(EZFP_THUMBNAIL_MP3_LOCAL), System.Drawing.Imaging.ImageFormat.Png)
                    End Using


                    ' Raised only after all six files are written; an exception in any save leaves
                    ' it unset.
                    colorsUpdated = True
                End If
            Case "cmenubackcolor"
                ' The value is stored before updateMenuColors is called, so that helper runs after
                ' g_programColors already holds the new menu back color.
                If (g_programColors.cMenuBackcolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMenuBackcolor = pColor
                    colorsUpdated = True
                    updateMenuColors()
                End If
            Case "cmenuforecolor"
                ' Stores the new menu fore color, repaints the menus, and then regenerates the
                ' four view-mode icons from white source pixels. Banner and menu icons are rebuilt
                ' last.
                If (g_programColors.cMenuForecolor <> pColor) Or forcechange Then
                    result = True
                    colorsUpdated = True
                    g_programColors.cMenuForecolor = pColor
                    updateMenuColors()

                    ' The four view icons are saved straight over their existing files, with no
                    ' delete beforehand.
                    Using oBitmap = doRecolorImage(My.Resources.ezfp_view_thumbnails, System.Drawing.ColorTranslator.FromHtml("#ffffff"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-view-thumbnails.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_view_details, System.Drawing.ColorTranslator.FromHtml("#ffffff"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-view-details.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_view_playlistdetails, System.Drawing.ColorTranslator.FromHtml("#ffffff"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-view-playlistdetails.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_view_grid, System.Drawing.ColorTranslator.FromHtml("#ffffff"), newColor, 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-view-grid.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' These two helpers run after the stored value changes, so they are called
                    ' while cMenuForecolor already holds pColor.
                    createBannerIcons()
                    createMenuIcons()

                End If
            Case "cmainbackcolor"
                ' Stores the main back color and paints it onto frmMain, its split containers, and
                ' the embedded player's split containers. Unlike most branches, it does not set
                ' colorsUpdated.
                If (g_programColors.cMainBackcolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMainBackcolor = pColor
                    ' Only the containers themselves are painted here; their inner Panel1/Panel2
                    ' areas are painted by the cpagebackcolor branch.
                    frmMain.BackColor = newColor
                    frmMain.PicturePanel.BackColor = newColor
                    frmMain.MoviePanel.BackColor = newColor
                    frmMain.SplitContainer1.BackColor = newColor
                    frmMain.SplitContainer3.BackColor = newColor
                    frmMain.splitVideoWeb.BackColor = newColor
                    frmMain.splitVideoFolderTags.BackColor = newColor
                    frmMain.splitPictureFolderTags.BackColor = newColor
                    frmMain.SplitContainerPictures.BackColor = newColor

                    ' frmEmbeddedWMP is updated in the same branch so the player's splitters match
                    ' frmMain.
                    frmEmbeddedWMP.Split1.BackColor = newColor
                    frmEmbeddedWMP.PlayerSplitContainer.BackColor = newColor

                    ' The tab pages and panels of this settings form are set to Color.White rather
                    ' than newColor. The settings pages keep a white background whatever main back
                    ' color is chosen.
                    Dim whiteIfDarkMode As System.Drawing.Color = System.Drawing.Color.White
                    panelTagValues.BackColor = whiteIfDarkMode
                    Panel11.BackColor = whiteIfDarkMode
                    Panel12.BackColor = whiteIfDarkMode
                    Panel15.BackColor = whiteIfDarkMode
                    panelTagCategories.BackColor = whiteIfDarkMode
                    TabPage12.BackColor = whiteIfDarkMode
                    TabPage13.BackColor = whiteIfDarkMode
                    TabPage7.BackColor = whiteIfDarkMode
                    TabPage15.BackColor = whiteIfDarkMode
                    TabPage16.BackColor = whiteIfDarkMode
                    TabPage17.BackColor = whiteIfDarkMode
                    TabPage18.BackColor = whiteIfDarkMode
                    TabPage19.BackColor = whiteIfDarkMode
                    TabPage20.BackColor = whiteIfDarkMode
                    TabPage21.BackColor = whiteIfDarkMode
                    TabPage22.BackColor = whiteIfDarkMode
                    TabPage23.BackColor = whiteIfDarkMode
                    TabPage24.BackColor = whiteIfDarkMode
                    TabPage25.BackColor = whiteIfDarkMode
                    TabPage28.BackColor = whiteIfDarkMode
                    TabPage29.BackColor = whiteIfDarkMode
                End If
            Case "cmainforecolor"
                ' Only frmMain.ForeColor changes here. Neither g_programColors nor colorsUpdated
                ' is touched, so with forcechange False the comparison is against whatever
                ' cMainForecolor already held.
                If (g_programColors.cMainForecolor <> pColor) Or forcechange Then
                    result = True
                    frmMain.ForeColor = newColor
                End If
            Case "cstatusbackcolor"
                ' The status bar colors and the drop shadow, like the movie-list row colors
                ' further down, are only stored and flagged. Any repainting they need happens
                ' outside this method.
                If (g_programColors.cStatusBackcolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cStatusBackcolor = pColor
                    colorsUpdated = True
                End If
            Case "cdropshadow"
                ' Same store-and-flag pattern as the status colors, with no immediate repaint.
                If (g_programColors.cDropShadow <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cDropShadow = pColor
                    colorsUpdated = True

                End If
            Case "cstatusforecolor"
                If (g_programColors.cStatusForecolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cStatusForecolor = pColor
                    colorsUpdated = True

                End If
            Case "cpagebackcolor"
                ' Paints the inner panels of every split container on frmMain and the embedded
                ' player, then passes the color to VideoSearch. The value is stored afterwards,
                ' and the regeneration helpers run last.
                If (g_programColors.cPageBackcolor <> pColor) Or forcechange Then
                    result = True
                    ' Panel1 and Panel2 are set separately from the containers' own BackColor,
                    ' which the cmainbackcolor branch owns. The two colors can therefore differ.
                    frmMain.SplitContainer3.Panel1.BackColor = newColor
                    frmMain.SplitContainer3.Panel2.BackColor = newColor
                    frmMain.SplitContainerPictures.Panel1.BackColor = newColor
                    frmMain.SplitContainerPictures.Panel2.BackColor = newColor
                    frmMain.splitVideoFolderTags.Panel1.BackColor = newColor
                    frmMain.splitVideoFolderTags.Panel2.BackColor = newColor
                    frmMain.splitPictureFolderTags.Panel1.BackColor = newColor
                    frmMain.splitPictureFolderTags.Panel2.BackColor = newColor
                    frmMain.splitVideoWeb.Panel1.BackColor = newColor
                    frmMain.splitVideoWeb.Panel2.BackColor = newColor

                    ' Same panel painting for the embedded player's two split containers.
                    frmEmbeddedWMP.Split1.Panel1.BackColor = newColor
                    frmEmbeddedWMP.Split1.Panel2.BackColor = newColor
                    frmEmbeddedWMP.PlayerSplitContainer.Panel1.BackColor = newColor
                    frmEmbeddedWMP.PlayerSplitContainer.Panel2.BackColor = newColor

                    ' VideoSearch receives the parsed Color object, not the hex string.
                    VideoSearch.doSetMyBackColor(newColor)

                    ' The store happens only after the panel painting and the VideoSearch call.
                    ' The five helpers that follow run once cPageBackcolor already holds pColor.
                    g_programColors.cPageBackcolor = pColor
                    setGlobalPageHighlightColors()
                    ' The background pattern is rebuilt with False and two empty strings. The
                    ' exact arguments matter to doSetBackgroundPattern, so keep them unless that
                    ' method changes.
                    doSetBackgroundPattern(False, "", "")
                    doCreateHeaderIcons()
                    doCreateEZFPThumbPlaceHolderImage()
                    doCreateBlankNavPage()
                    colorsUpdated = True
                End If
            Case "cpagehighlight"
                ' Storing before doCreateFavoriteCategoryFolderIcon means the icon is built after
                ' cPageHighlight already holds pColor.
                If (g_programColors.cPageHighlight <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cPageHighlight = pColor
                    doCreateFavoriteCategoryFolderIcon()
                    colorsUpdated = True
                End If
            Case "cpagehighlightforecolor"
                ' Stores the highlight fore color first, because the recolor calls below read it
                ' back from g_programColors rather than using newColor.
                If (g_programColors.cPageHighlightForecolor <> pColor) Or forcechange Then

                    result = True
                    g_programColors.cPageHighlightForecolor = pColor
                    ' The media content logos are rebuilt before the three info icons are
                    ' rewritten.
                    createEZFPMediaContentLogos()

                    ' The target color is parsed again from the just-stored g_programColors field.
                    ' It equals newColor, because the field was set to pColor two lines earlier.
                    Using oBitmap = doRecolorImage(My.Resources.info, System.Drawing.ColorTranslator.FromHtml("#ffffff"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHighlightForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\info.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\info.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' The add and remove icons recolor a different source color from the info icon
                    ' above. Each file is deleted first, then saved.
                    Using oBitmap = doRecolorImage(My.Resources.ezfp_command_addnew, System.Drawing.ColorTranslator.FromHtml("#707070"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHighlightForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\info-add.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\info-add.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_command_cleartags, System.Drawing.ColorTranslator.FromHtml("#707070"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHighlightForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\info-remove.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\info-remove.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using
                    colorsUpdated = True

                End If
            Case "cmovielistrowselected"
                ' The six movie-list row colors below follow the same pattern: store the value,
                ' set colorsUpdated, and do no direct repainting.
                If (g_programColors.cMovieListRowSelected <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRowSelected = pColor

                    colorsUpdated = True

                End If
            Case "cmovielistrowselectedforecolor"
                If (g_programColors.cMovieListRowSelectedForecolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRowSelectedForecolor = pColor

                    colorsUpdated = True
                End If
            Case "cmovielistrowhighlight"
                If (g_programColors.cMovieListRowHighlight <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRowHighlight = pColor
                    colorsUpdated = True
                End If
            Case "cmovielistrowhighlightforecolor"
                If (g_programColors.cMovieListRowHighlightForecolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRowHighlightForecolor = pColor
                    colorsUpdated = True
                End If
            Case "cmovielistrow"
                If (g_programColors.cMovieListRow <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRow = pColor
                    colorsUpdated = True
                End If
            Case "cmovielistrowforecolor"
                If (g_programColors.cMovieListRowForecolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cMovieListRowForecolor = pColor
                    colorsUpdated = True
                End If
            Case "cpagehdrbackcolor"
                ' Stores the page header back color, then repaints this form, frmMain's header
                ' panels and toolbars, the embedded player, and frmMaxPic's toolstrip appearance.
                ' Derived PNG backgrounds and logos are regenerated after that.
                If (g_programColors.cPageHdrBackcolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cPageHdrBackcolor = pColor
                    ' createBannerIcons and doRecolorAllWindows are called after the store, so
                    ' they run once cPageHdrBackcolor already holds pColor.
                    createBannerIcons()
                    TabControl1.Refresh()
                    pnlPaintIt.Refresh()
                    doRecolorAllWindows()

                    ' The header panels above the tag, folder and scene lists on frmMain all share
                    ' this color.
                    frmMain.pnlVidTagsHeader.BackColor = newColor
                    frmMain.pnlVidFoldersHeader.BackColor = newColor
                    frmMain.pnlPicTagsHeader.BackColor = newColor
                    frmMain.pnlPicFoldersHeader.BackColor = newColor

                    frmMain.pnlVideoLeftHeader.BackColor = newColor
                    frmMain.pnlPictureLeftHeader.BackColor = newColor

                    frmMain.pnlVidScenesHeader.BackColor = newColor
                    frmMain.pnlVidScenesTopHeader.BackColor = newColor
                    frmMain.lblTagSearchJoinVids.BackColor = newColor
                    frmMain.lblTagSearchJoinPics.BackColor = newColor

                    ' The zoom buttons are invalidated rather than having a property set, which
                    ' makes them redraw themselves.
                    frmMain.tsGlobalWebZoomIn.Invalidate()
                    frmMain.tsGlobalWebZoomOut.Invalidate()

                    frmEmbeddedWMP.updateMyColors()

                    ' The status strip, both toolbars and the toolstrip border on both frmMain and
                    ' frmMaxPic share the header color.
                    frmMain.StatusStrip1.BackColor = newColor
                    frmMain.ToolBarStrip1.BackColor = newColor
                    frmMain.ToolBarStrip2.BackColor = newColor
                    frmMain.AppearanceControl1.CustomAppearance.ToolStripAppearance.Border = newColor
                    frmMaxPic.AppearanceControl1.CustomAppearance.ToolStripAppearance.Border = newColor

                    frmMain.doHighlightToolbarMediaButton()
                    frmMain.MenuStrip1.BackColor = newColor
                    frmMain.optVidOptions1.BackColor = newColor
                    frmMain.optVidOptions2.BackColor = newColor
                    frmMain.optVidOptions3.BackColor = newColor

                    ' bColor12 is derived from pColor by calcHighlightBorder. It is used for the
                    ' selected and pressed button gradients and borders, so hovered and clicked
                    ' toolbar buttons follow the header color.
                    Dim bColor11 As System.Drawing.Color = calcHighlightBorder(pColor, System.Drawing.Color.Empty, 40, False)
                    Dim bColor12 As System.Drawing.Color = calcHighlightBorder(pColor, System.Drawing.Color.Empty, 40, True)
                    ' frmMaxPic gets the same nine appearance settings as frmMain below, so
                    ' buttons on both forms look alike.
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientBegin = bColor12
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientMiddle = bColor12
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientEnd = bColor12

                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientBegin = bColor12
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientMiddle = bColor12
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientEnd = bColor12

                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.Border = bColor12
                    frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = bColor12

                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientBegin = bColor12
                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientMiddle = bColor12
                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientEnd = bColor12

                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientBegin = bColor12
                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientMiddle = bColor12
                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientEnd = bColor12

                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.Border = bColor12
                    frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = bColor12

                    frmMain.MoviesToolStripMenuItem.BackColor = newColor
                    frmMain.OptionsToolStripMenuItem.BackColor = newColor
                    frmMain.ToolsToolStripMenuItem.BackColor = newColor
                    frmMain.HelpToolStripMenuItem.BackColor = newColor


                    ' The header logo is regenerated with argument 2, both here and in the
                    ' cpagehdrforecolor branch.
                    createHeaderEZFPLogo(2)

                    Dim bClr1 As System.Drawing.Color = calcHighlightBorder(pColor, System.Drawing.Color.Empty, 20, True)
                    updateMenuColors()
                    setGlobalPageHighlightColors()

                    ' Reads black75.png, black50.png and black90.png from LocalAppDataFolder and
                    ' recolors their black pixels to the header color, writing bg75, bg50 and
                    ' bg90. The source files must already exist, or the Bitmap constructor throws
                    ' and the rest of this branch is skipped.
                    Using oBitmap = doRecolorImage(New Bitmap(getNativePath(LocalAppDataFolder & "\graphics\black75.png")), System.Drawing.ColorTranslator.FromHtml("#000000"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        ' Any previous output is deleted before saving to the same path.
                        If File.Exists(LocalAppDataFolder & "\graphics\bg75.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\bg75.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\bg75.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(New Bitmap(getNativePath(LocalAppDataFolder & "\graphics\black50.png")), System.Drawing.ColorTranslator.FromHtml("#000000"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\bg50.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\bg50.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\bg50.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(New Bitmap(getNativePath(LocalAppDataFolder & "\graphics\black90.png")), System.Drawing.ColorTranslator.FromHtml("#000000"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\bg90.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\bg90.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\bg90.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    doCreateEZFPLogos()


                    ' The two loading sprites are written only when missing, so existing files are
                    ' kept. controls.png below is overwritten every time.
                    If Not File.Exists(LocalAppDataFolder & "\plugins\jquery.animateSprite\ezfploading-light.png") Then
                        My.Resources.ezfploading_light.Save(getNativePath(LocalAppDataFolder & "\plugins\jquery.animateSprite\ezfploading-light.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    If Not File.Exists(LocalAppDataFolder & "\plugins\jquery.animateSprite\ezfploading-dark.png") Then
                        My.Resources.ezfploading_dark.Save(getNativePath(LocalAppDataFolder & "\plugins\jquery.animateSprite\ezfploading-dark.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End If

                    createFilterRatingIcons()

                    ' The embedded controls image is saved unchanged; it is not recolored.
                    My.Resources.controls.Save(getNativePath(LocalAppDataFolder & "\plugins\colorbox\images\controls.png"), System.Drawing.Imaging.ImageFormat.Png)

                    ' The palette is updated after all images and logos above are rebuilt.
                    updateEZFPColorPalette()

                    colorsUpdated = True

                End If
            Case "cpagehdrselected"
                ' The selected header color causes banner icons and the embedded player's colors
                ' to be rebuilt, after the store.
                If (g_programColors.cPageHdrSelected <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cPageHdrSelected = pColor
                    createBannerIcons()

                    frmEmbeddedWMP.updateMyColors()
                    colorsUpdated = True
                End If
            Case "cpagehdrforecolor"
                ' Stores the header fore color, then sets ForeColor and LinkColor on frmMain's
                ' header labels, toolbar buttons and menus. It then rebuilds toolbar icons, form
                ' controls and a set of search icons recolored to this color.
                If (g_programColors.cPageHdrForecolor <> pColor) Or forcechange Then
                    result = True
                    g_programColors.cPageHdrForecolor = pColor
                    createBannerIcons()
                    doRecolorAllWindows()
                    doCreateGridMenuArrow()


                    ' frmMain recolors its own expand and collapse elements before the individual
                    ' header labels are set below.
                    frmMain.doRecolorExpandCollapse()

                    ' These labels and panels sit on headers whose back color comes from
                    ' cpagehdrbackcolor, so the two settings together decide their contrast.
                    frmMain.lblVidTagsHeaderEC.ForeColor = newColor
                    frmMain.lblVidFoldersHeaderEC.ForeColor = newColor

                    frmMain.pnlVideoLeftHeader.ForeColor = newColor
                    frmMain.pnlPictureLeftHeader.ForeColor = newColor

                    frmMain.lblVidScenesHeaderEC.ForeColor = newColor

                    frmMain.lblPicTagsHeaderEC.ForeColor = newColor
                    frmMain.lblPicFoldersHeaderEC.ForeColor = newColor

                    frmMain.tbMovies.ForeColor = newColor
                    frmMain.tbPictures.ForeColor = newColor
                    frmMain.tbCancel.ForeColor = newColor
                    frmMain.tbRefresh.ForeColor = newColor
                    frmMain.tbBrowser.ForeColor = newColor
                    frmMain.SlideshowDropDownButton.ForeColor = newColor

                    frmMain.tbProgramOptionsDropDown.ForeColor = newColor


                    frmMain.tsGlobalWebZoomIn.Invalidate()
                    frmMain.tsGlobalWebZoomOut.Invalidate()
                    frmMain.ZoomLabelPercentage.ForeColor = newColor
                    frmMain.ZoomLabel.ForeColor = newColor
                    frmMain.ThumbnailLabel.ForeColor = newColor
                    frmMain.tsThumbnailSizePercentage.ForeColor = newColor
                    frmMain.StatusStrip1.ForeColor = newColor
                    frmMain.ToolBarStrip1.ForeColor = newColor
                    frmMain.ToolBarStrip2.ForeColor = newColor
                    frmMain.MenuStrip1.ForeColor = newColor
                    frmMain.optVidOptions1.ForeColor = newColor
                    frmMain.optVidOptions2.ForeColor = newColor
                    frmMain.optVidOptions3.ForeColor = newColor
                    ' The database and folder names are link labels, so LinkColor is set rather
                    ' than ForeColor.
                    frmMain.tsDatabaseName.LinkColor = newColor
                    frmMain.tsFolderName.LinkColor = newColor


                    frmMain.MoviesToolStripMenuItem.ForeColor = newColor
                    frmMain.OptionsToolStripMenuItem.ForeColor = newColor
                    frmMain.ToolsToolStripMenuItem.ForeColor = newColor
                    frmMain.HelpToolStripMenuItem.ForeColor = newColor

                    frmMain.lblTagSearchJoinVids.ForeColor = newColor
                    frmMain.lblTagSearchJoinPics.ForeColor = newColor

                    ' Both toolbars are refreshed after all their items' fore colors change, then
                    ' their icons are regenerated.
                    frmMain.ToolBarStrip1.Refresh()
                    frmMain.ToolBarStrip2.Refresh()

                    createToolbarIcons()

                    createHeaderEZFPLogo(2)

                    createEzfpFormControls()

                    ' Each search icon recolors a specific source color in its resource to the
                    ' stored header fore color. Some calls pass 12, 12 where others pass 0, 0.
                    ' Each output is deleted first, then saved.
                    Using oBitmap = doRecolorImage(My.Resources.quick_search, System.Drawing.ColorTranslator.FromHtml("#D7D7D7"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\quick-search.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\quick-search.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\quick-search.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_command_help, System.Drawing.ColorTranslator.FromHtml("#707070"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 12, 12, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\quick-search-help.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\quick-search-help.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\quick-search-help.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_command_cleartags, System.Drawing.ColorTranslator.FromHtml("#707070"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 12, 12, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\quick-search-clear.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\quick-search-clear.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\quick-search-clear.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_command_savepreset, System.Drawing.ColorTranslator.FromHtml("#707070"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 12, 12, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\quick-search-save.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\quick-search-save.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\quick-search-save.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using


                    Using oBitmap = doRecolorImage(My.Resources.search_advanced, System.Drawing.ColorTranslator.FromHtml("#565353"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\search-advanced.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\search-advanced.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\search-advanced.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.search_settings, System.Drawing.ColorTranslator.FromHtml("#ffffff"), System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        If File.Exists(LocalAppDataFolder & "\graphics\search-settings.png") Then
                            File.Delete(LocalAppDataFolder & "\graphics\search-settings.png")
                        End If
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\search-settings.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' The arrow icons match Color.White rather than a parsed hex string, and use
                    ' KillFiles instead of File.Exists/File.Delete to clear the old file.
                    Using oBitmap = doRecolorImage(My.Resources.ezfp_arrow_down, System.Drawing.Color.White, System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\ezfp-arrow-down-bg.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-arrow-down-bg.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    Using oBitmap = doRecolorImage(My.Resources.ezfp_arrow_up, System.Drawing.Color.White, System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), 0, 0, Nothing, False, System.Drawing.RotateFlipType.RotateNoneFlipNone, -1)
                        KillFiles(LocalAppDataFolder & "\graphics\ezfp-arrow-up-bg.png", False)
                        oBitmap.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-arrow-up-bg.png"), System.Drawing.Imaging.ImageFormat.Png)
                    End Using

                    ' Logos are rebuilt and the embedded player is recolored after every image
                    ' file above is written.
                    doCreateEZFPLogos()
                    frmEmbeddedWMP.updateMyColors()
                    ' pnlTopBorder is refreshed only while this settings form is showing, but
                    ' TabControl1 is refreshed regardless.
                    If Me.Visible Then
                        pnlTopBorder.Refresh()
                    End If
                    TabControl1.Refresh()

                    colorsUpdated = True
                End If
            ' This branch has no comparison guard: it always stores pColor and returns True,
            ' whatever forcechange is.
            Case "cmediadetailslabel"
                result = True
                g_programColors.cMediaDetailsLabel = pColor
                colorsUpdated = True
            Case "cpagefontcolor"
                ' The first call below receives pObj and pColor before cPageFontColor is updated,
                ' so it runs while the stored value is still the old color.
                If (g_programColors.cPageFontColor <> pColor) Or forcechange Then
                    doUpdatePageFontColorFix(pObj, pColor)
                    result = True
                    ' VideoSearch gets the parsed Color, and the placeholder thumbnail is
                    ' regenerated after the store.
                    VideoSearch.doSetMyForeColor(newColor)

                    g_programColors.cPageFontColor = pColor

                    doCreateEZFPThumbPlaceHolderImage()

                    colorsUpdated = True

                End If
            Case "cpagelinkfontcolor"
                ' Uses the same first call as the page font color branch, then stores the link
                ' color before rebuilding banner and header icons.
                If (g_programColors.cPageLinkFontColor <> pColor) Or forcechange Then
                    doUpdatePageFontColorFix(pObj, pColor)
                    result = True
                    g_programColors.cPageLinkFontColor = pColor
                    createBannerIcons()
                    doCreateHeaderIcons()
                    colorsUpdated = True
                End If

            Case "cthumbnailbordercolor"
                ' Store and flag only. The extra parentheses do not change the condition.
                If ((g_programColors.cThumbnailBorderColor <> pColor) Or forcechange) Then
                    result = True
                    g_programColors.cThumbnailBorderColor = pColor
                    colorsUpdated = True
                End If

        End Select

        ' bypassUpdateConfig is not a parameter, so its value comes from outside this method. When
        ' it is False, pObj is written with its original casing. This happens even for unknown
        ' keys and unchanged values, but not for the rating color key, which returned earlier.
        If Not bypassUpdateConfig Then
            setConfigValueByParam(pObj, pColor, Nothing, True, False)
        End If

        ' True means a known key's branch ran, not that the configuration write succeeded.
        Return result
    End Function

End Class
