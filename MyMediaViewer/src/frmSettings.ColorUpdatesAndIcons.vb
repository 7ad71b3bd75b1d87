' Re-applies the chosen color theme across the application. It moves a few stored font colors to
' new values, regenerates recolored logo, header-icon and star PNGs on disk, and pushes menu
' colors into the appearance controls and popup menus of frmMain and frmMaxPic. updateColors is
' the main path: it does work only when colorsUpdated is True. It calls image and menu updates,
' then rebuilds the web pages and CSS while keeping the current page key, and finally starts
' tmrUpdateColors. It always ends by calling toggleDoingUpdateColors(False), which undoes the busy
' state set by toggleDoingUpdateColors(True). Timer1 runs the same refresh once and then reports
' that the theme was updated.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Runs only while the "ezfpcolorthemefix1" setting is empty. For the active theme it checks
    ''' one object against one old hex value and, on a match, rewrites pColor in place (ByRef) and
    ''' stores it, so the caller sees the new value. Example: under "ezfp classic",
    ''' cpagelinkfontcolor "3C3C3C" becomes "6c518e". A non-matching object, a non-matching color or
    ''' an unlisted theme leaves pColor unchanged.
    ''' </summary>
    Private Sub doUpdatePageFontColorFix(pObj As String, ByRef pColor As String)
        If getConfigValueByParam("ezfpcolorthemefix1") = "" Then
            Select Case getConfigValueByParam("ezfpcolortheme")
                Case "ezfp classic"
                    ' LCase on both sides makes the match case-insensitive, so a stored "3C3C3C"
                    ' matches as well as "3c3c3c".
                    If (pObj = "cpagelinkfontcolor") AndAlso (LCase(pColor) = LCase("3c3c3c")) Then
                        pColor = "6c518e"
                        setConfigValueByParam(pObj, pColor, Nothing, True, True)
                    End If
                Case "ezfp sleek"
                    If (pObj = "cpagelinkfontcolor") AndAlso (LCase(pColor) = LCase("e3e4e6")) Then
                        pColor = "9473a8"
                        setConfigValueByParam(pObj, pColor, Nothing, True, True)
                    End If
                Case "ezfp midnight"
                    If (pObj = "cpagelinkfontcolor") AndAlso (LCase(pColor) = LCase("c7c4c2")) Then
                        pColor = "7096cf"
                        setConfigValueByParam(pObj, pColor, Nothing, True, True)
                    End If
                Case "ezfp obsidian"
                    ' This theme checks the page font color rather than the link font color,
                    ' unlike the other four cases.
                    If (pObj = "cpagefontcolor") AndAlso (LCase(pColor) = LCase("bad80a")) Then
                        pColor = "a6a998"
                        setConfigValueByParam(pObj, pColor, Nothing, True, True)
                    End If
                Case "ezfp goldenrod"
                    ' The uppercase literal still matches a lowercase stored value because both
                    ' sides pass through LCase.
                    If (pObj = "cpagelinkfontcolor") AndAlso (LCase(pColor) = LCase("395D9F")) Then
                        pColor = "ad944b"
                        setConfigValueByParam(pObj, pColor, Nothing, True, True)
                    End If
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Builds both logos the same way: pixels of #1B2838 in the embedded resource are replaced with
    ''' the header fore color when isLightColor() is True, otherwise with the header back color. The
    ''' result overwrites the PNG in the local graphics folder.
    ''' </summary>
    Private Sub doCreateEZFPLogos()
        'force recolored 
        Using graybmpezfp As Bitmap = doRecolorImage(My.Resources.eazyflixpix_logo, ColorTranslator.FromHtml("#1B2838"), ColorTranslator.FromHtml("#" & If(isLightColor() = True, g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor)), 0, 0)
            ' The old file is deleted before Save writes the new image under the same name.
            KillFiles(LocalAppDataFolder & "\graphics\eazyflixpix_logo.png")
            graybmpezfp.Save(getNativePath(LocalAppDataFolder & "\graphics\eazyflixpix_logo.png"), Imaging.ImageFormat.Png)
        End Using
        Using graybmplanbetia = doRecolorImage(My.Resources.lanbetia_logo, ColorTranslator.FromHtml("#1B2838"), ColorTranslator.FromHtml("#" & If(isLightColor() = True, g_programColors.cPageHdrForecolor, g_programColors.cPageHdrBackcolor)), 0, 0)
            KillFiles(LocalAppDataFolder & "\graphics\lanbetia_logo.png")
            graybmplanbetia.Save(getNativePath(LocalAppDataFolder & "\graphics\lanbetia_logo.png"), Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Composes a 32x48 sprite sheet in 16-pixel cells. The left column uses a color derived from
    ''' the page back color (calcHighlightBorder with 70); the right column uses the page link
    ''' color. Rows at y 0, 16 and 32 hold save-preset, clear-tags and favorite. The offsets assume
    ''' each resource fits a 16-pixel cell, so larger icons would overlap their neighbours.
    ''' </summary>
    Private Sub doCreateHeaderIcons()
        Dim forecolor As Color = calcHighlightBorder(g_programColors.cPageBackcolor, , 70)
        Dim linkcolor As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageLinkFontColor)

        ' The separate on/off files are removed, but only the combined sheet is written
        ' afterwards.
        KillFiles(LocalAppDataFolder & "\graphics\ezfp_savesearch_on.png")
        KillFiles(LocalAppDataFolder & "\graphics\ezfp_savesearch_off.png")
        KillFiles(LocalAppDataFolder & "\graphics\ezfp_clearfilters_on.png")
        KillFiles(LocalAppDataFolder & "\graphics\ezfp_clearfilters_off.png")
        KillFiles(LocalAppDataFolder & "\graphics\ezfp-headercontrols.png")
        Using updatedbmp As New Bitmap(32, 48)
            Using bmpgraphics = Graphics.FromImage(updatedbmp)
                ' These quality settings apply to every DrawImage call below.
                bmpgraphics.SmoothingMode = SmoothingMode.HighQuality
                bmpgraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
                bmpgraphics.CompositingQuality = CompositingQuality.HighQuality
                Using bmpSaveOn = doRecolorImage(My.Resources.ezfp_command_savepreset, ColorTranslator.FromHtml("#707070"), forecolor)
                    bmpgraphics.DrawImage(bmpSaveOn, 0, 0)
                End Using
                Using bmpSaveOn = doRecolorImage(My.Resources.ezfp_command_savepreset, ColorTranslator.FromHtml("#707070"), linkcolor)
                    bmpgraphics.DrawImage(bmpSaveOn, 16, 0)
                End Using
                Using bmpClearOn = doRecolorImage(My.Resources.ezfp_command_cleartags, ColorTranslator.FromHtml("#707070"), forecolor)
                    bmpgraphics.DrawImage(bmpClearOn, 0, 16)
                End Using
                Using bmpClearOn = doRecolorImage(My.Resources.ezfp_command_cleartags, ColorTranslator.FromHtml("#707070"), linkcolor)
                    bmpgraphics.DrawImage(bmpClearOn, 16, 16)
                End Using
                ' The favorite resource is recolored from white, whereas the two command icons are
                ' recolored from #707070.
                Using bmpfavoriteon = doRecolorImage(My.Resources.ezfp_favorite, ColorTranslator.FromHtml("#ffffff"), forecolor)
                    bmpgraphics.DrawImage(bmpfavoriteon, 0, 32)
                End Using
                Using bmpfavoriteon = doRecolorImage(My.Resources.ezfp_favorite, ColorTranslator.FromHtml("#ffffff"), linkcolor)
                    bmpgraphics.DrawImage(bmpfavoriteon, 16, 32)
                End Using

                ' Saved while the Graphics object is still open; all six draws have already run by
                ' this point.
                updatedbmp.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp-headercontrols.png"), Imaging.ImageFormat.Png)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Ignores the incoming value: bColor is overwritten (ByRef) with a color derived from the menu
    ''' back color, so the caller's variable changes too. Setting begin, middle and end to one color
    ''' gives a flat image margin on both forms.
    ''' </summary>
    Private Sub updateImageMarginColor(ByRef bColor As Drawing.Color)
        bColor = calcHighlightBorder(g_programColors.cMenuBackcolor)
        frmMain.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientBegin = bColor
        frmMain.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientEnd = bColor
        frmMain.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientMiddle = bColor
        frmMaxPic.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientBegin = bColor
        frmMaxPic.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientEnd = bColor
        frmMaxPic.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientMiddle = bColor
    End Sub
    ''' <summary>
    ''' Recolors every menu on both forms from g_programColors, whose stored values are hex strings
    ''' without "#". ensureMenuColors runs before any of those values are read.
    ''' </summary>
    Public Sub updateMenuColors()
        Dim mtlist As New List(Of ToolStripItem)
        Dim mtslist As New List(Of ToolStripSeparator)
        ensureMenuColors()
        Dim forecolor As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        Dim backcolor As Color = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        ' The value computed here is replaced inside updateImageMarginColor, because that method
        ' receives it by reference.
        Dim bordercolor As Drawing.Color = calcHighlightBorder(g_programColors.cMenuBackcolor, , 40)
        Dim setmbcolor As Color = getMenuBorderColor()
        Dim Highlightback As Color = calcHighlightBorder("", backcolor)

        frmMain.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientBegin = backcolor
        frmMain.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientEnd = backcolor
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientBegin = backcolor
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientEnd = backcolor

        ' The frmMain and frmMaxPic blocks mirror each other, so a change to one usually needs the
        ' same change to the other.
        frmMain.AppearanceControl1.CustomAppearance.SeparatorAppearance.Dark = setmbcolor
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.Border = setmbcolor
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.Selected = Highlightback
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientBegin = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientEnd = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)

        ' Checked buttons use a fixed #C7C7CB whatever the theme.
        frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.Background = ColorTranslator.FromHtml("#C7C7CB")
        frmMain.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = ColorTranslator.FromHtml("#C7C7CB")

        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientBegin = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientEnd = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientMiddle = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)

        frmMaxPic.AppearanceControl1.CustomAppearance.SeparatorAppearance.Dark = setmbcolor
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.Border = setmbcolor
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.Selected = Highlightback
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientBegin = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientEnd = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)

        frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.Background = ColorTranslator.FromHtml("#C7C7CB")
        frmMaxPic.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = ColorTranslator.FromHtml("#C7C7CB")

        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientBegin = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientEnd = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMaxPic.AppearanceControl1.CustomAppearance.MenuItemAppearance.PressedGradientMiddle = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)

        updateImageMarginColor(bordercolor)
        ' Fills both lists: ordinary items receive fore and back colors, separators receive the
        ' custom paint handler.
        getAllMenuItems(mtlist, mtslist)

        For Each ct In mtlist
            ct.ForeColor = forecolor
            ct.BackColor = backcolor
        Next
        For Each ct As ToolStripSeparator In mtslist
            ' Removing before adding keeps exactly one subscription per separator. Without it,
            ' every theme change would attach another handler, and each separator would be painted
            ' once per handler.
            RemoveHandler ct.Paint, AddressOf CustomToolStripSeparator_Paint
            AddHandler ct.Paint, AddressOf CustomToolStripSeparator_Paint
        Next

        ' These drop-downs and popup menus are set one by one in addition to the items gathered
        ' above.
        frmMaxPic.AppearanceControl1.CustomAppearance.ToolStripAppearance.DropDownBackground = backcolor
        frmMain.AppearanceControl1.CustomAppearance.ToolStripAppearance.DropDownBackground = backcolor
        frmMain.PopupMenu1.BackColor = backcolor
        frmEmbeddedWMP.popupOnTopMenu.BackColor = backcolor
        frmEmbeddedWMP.popupSaveScreenshotMenu.BackColor = backcolor
        frmEmbeddedWMP.popupOpen.BackColor = backcolor

        frmMain.PopupMenuPictures.BackColor = backcolor
        frmMain.PopupMenuBookmarks.BackColor = backcolor
        frmMain.PopupMenuCategoriesFolders.BackColor = backcolor
        frmMain.PopupMenuTags.BackColor = backcolor
        frmMain.MoviesToolStripMenuItem.DropDown.BackColor = backcolor
        frmMain.OptionsToolStripMenuItem.DropDown.BackColor = backcolor
        frmMain.ToolsToolStripMenuItem.DropDown.BackColor = backcolor
        frmMain.HelpToolStripMenuItem.DropDown.BackColor = backcolor
        frmMain.SlideshowDropDownButton.DropDown.BackColor = backcolor
        frmMain.tbProgramOptionsDropDown.DropDown.BackColor = backcolor
        frmMain.VideoToolsMenuItem.DropDown.BackColor = backcolor
        frmMain.VideoToolsMenuItem1.DropDown.BackColor = backcolor
        frmMain.QA_CustomizableContextMenuStrip.BackColor = backcolor

        frmMaxPic.PopupMenu1.BackColor = backcolor
        frmMaxPic.PopupMenu2.BackColor = backcolor
        frmMain.FolderPopUpMenu.BackColor = backcolor
        frmMain.menuInputOptions.BackColor = backcolor
        frmMaxPic.DisplaySequenceToolStripMenuItem.DropDown.BackColor = backcolor
        frmMaxPic.IntervalToolStripMenuItem.DropDown.BackColor = backcolor

        ' Runs after the item loop, so the four top-level menu headers end up with page-header
        ' colors instead of menu colors even if the list included them.
        frmMain.MoviesToolStripMenuItem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.MoviesToolStripMenuItem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        frmMain.OptionsToolStripMenuItem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.OptionsToolStripMenuItem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        frmMain.ToolsToolStripMenuItem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.ToolsToolStripMenuItem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
        frmMain.HelpToolStripMenuItem.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
        frmMain.HelpToolStripMenuItem.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)

        frmMain.toggleTrayIconImageMenu()
    End Sub

    ''' <summary>
    ''' True disables tab page index 7 and shows a status message before raising
    ''' g_bypassStatusUpdate. False clears the flag before blanking the status. In both orders the
    ''' displayStatus call happens while the flag is False. Item(7) needs at least eight tab pages,
    ''' or it throws.
    ''' </summary>
    Private Sub toggleDoingUpdateColors(toggle As Boolean)
        Select Case toggle
            Case True
                TabControl1.TabPages.Item(7).Enabled = False
                frmMain.displayStatus("Updating colors...")
                g_bypassStatusUpdate = True
            Case False
                TabControl1.TabPages.Item(7).Enabled = True
                g_bypassStatusUpdate = False
                frmMain.displayStatus("")
        End Select
    End Sub
    ''' <summary>
    ''' Skips all refresh work unless colorsUpdated is True, but the busy state is cleared either
    ''' way. bforcevidpageupdate is accepted but not read in this body.
    ''' </summary>
    Private Sub updateColors(Optional bforcevidpageupdate As Boolean = False)
        If colorsUpdated = True Then
            If VideoSearch.Visible = True Then VideoSearch.Close()
            If frmMediaInfo.Visible = True Then frmMediaInfo.Close()
            updateImageColors()
            updateMenuColors()

            ' The current webpage key is kept so the display settings can be switched back to it
            ' after both pages are rebuilt.
            Dim tcurrentkey = g_webpageCurrentKey
            rebuildVideoPage()
            rebuildPicturePage()

            frmMain.doCreateEZFPFancyTreeCustomCSS(True)
            ' The grid CSS is generated twice, once for each of the two grid variants (1 and 2).
            frmMain.doCreateEZFPGridCustomCSS(True, 1)
            frmMain.doCreateEZFPGridCustomCSS(True, 2)
            frmMain.updateBookmarkPlaylistDisplay()

            ' Both scene browsers have their Tag reset to 0 before the scenes page is regenerated
            ' for g_VideoSceneID.
            frmEmbeddedWMP.wbVideoScenes.Tag = 0
            frmMain.wbVideoScenes.Tag = 0
            frmMain.doGenerateVideoScenesPage(g_VideoSceneID)
            If frmEmbeddedWMP.Visible = True Then
                frmEmbeddedWMP.doInitializePlayerPlugins()
                ' CInt throws if currentMovieID is not numeric. This call runs only when the
                ' embedded player is visible.
                frmEmbeddedWMP.doShowVideoClipsForVideo(CInt(currentMovieID))
            End If

            loadContentTagInfo(True)
            setupAssignedTags(True)
            doToggleWebpageDisplaySettings(tcurrentkey)

            frmMain.doToggleNavigationControls(mediaType, True)

            ' The selected movie is re-highlighted and replayed only when one is set.
            If currentMovie <> "" Then
                frmMain.highlightMovieInListAndPage("", , currentMovie)
                frmMain.doPlayVideo(, True)
            End If

            ' tmrUpdateColors is enabled last, after all rebuilding has been started.
            elapsedTimerInit()
            tmrUpdateColors.Enabled = True
        End If
        toggleDoingUpdateColors(False)
    End Sub
    ''' <summary>
    ''' Expects url as three colon-separated integers, e.g. "200:50:40" gives 200, 50 and 40. The
    ''' raw string is saved to "ezfpcolorHSL" before it is parsed. Input with fewer than three
    ''' parts, or with non-numeric parts, throws after that save. The recolored star is written
    ''' under a temporary name and then renamed.
    ''' </summary>
    Private Sub updateStarImageColor(url As String)
        setConfigValueByParam("ezfpcolorHSL", url)
        Dim tsplit() As String
        tsplit = Split(url, ":")
        Dim newbmpImage As Bitmap = _hslEZFPImages(CInt(tsplit(0)), CInt(tsplit(1)), CInt(tsplit(2)), My.Resources.ostar_on)
        newbmpImage.Save(getNativePath(LocalAppDataFolder & "\plugins\jquery-colorpicker\ostar-on1.png"), ImageFormat.Png)
        newbmpImage.Dispose()
        ' RenameFile throws if a file with the new name already exists, so the old star must be
        ' deleted first.
        KillFiles(LocalAppDataFolder & "\plugins\jquery-colorpicker\ostar-on.png")

        ' Renaming last means ostar-on.png is replaced only after the new image has been written.
        My.Computer.FileSystem.RenameFile(LocalAppDataFolder & "\plugins\jquery-colorpicker\ostar-on1.png", "ostar-on.png")
    End Sub
    ''' <summary>
    ''' Disabling the timer first makes each enable produce exactly one rebuild and one message. The
    ''' rebuild passes force flags to both the picker and updateColors.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        buildEZFPColorPicker(, True)
        updateColors(True)
        frmEZFPMessageBox.showEZFPMsgBox("Theme updated", MsgBoxStyle.Information, MsgBoxStyle.OkOnly)
    End Sub

    Private Sub chkToggleMovieListToolbar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkToggleMovieListToolbar.CheckedChanged
        ' CStr stores the Boolean as "True" or "False" before the main form applies the toolbar
        ' state.
        setConfigValueByParam("movielisttoolbar", CStr(chkToggleMovieListToolbar.Checked))
        frmMain.toggleMovieListToolbar(chkToggleMovieListToolbar.Checked)
    End Sub

    ''' <summary>
    ''' Does nothing while bypassUpdateConfig is True. Otherwise the chosen version is stored.
    ''' </summary>
    Private Sub cmboIEVersion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboIEVersion.SelectedIndexChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("ieversion", cmboIEVersion.Text)
            ' With emulation already on, the form shows the restart message, sets
            ' g_ApplicationExit to 2 and closes. Otherwise, checking the box raises that
            ' checkbox's own CheckedChanged event instead of closing here.
            If chkEmulateBrowserVersion.Checked = True Then
                frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information, MsgBoxStyle.OkOnly)
                g_ApplicationExit = 2
                Me.Close()
            Else
                chkEmulateBrowserVersion.Checked = True
            End If
        End If
    End Sub

End Class
