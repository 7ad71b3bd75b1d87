' Implements saving of color themes, generation of the page background image, and a set of
' appearance and behaviour option handlers on the settings form. Most handlers write one setting
' through setConfigValueByParam and then rebuild the affected page, doing neither while
' bypassUpdateConfig is set. Background changes go through doSetBackground, doSetBackgroundStretch
' or doSetBackgroundRepeat into doSetBackgroundPattern, which writes a recolored PNG to the path
' held in ezfpWebBackground and can then reapply the colors. Theme saving packs the current
' g_programColors into one config entry, reloads the theme list and applies the saved theme.
Option Explicit On
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Threading
Imports Newtonsoft
Imports MetadataExtractor
Imports Microsoft.Win32
Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' With no name passed, the user is asked for one, prefilled with the current theme name. With
    ''' bypassUI set, neither the reserved-name check nor the overwrite prompt runs, so a caller
    ''' using it can write under any name, built-in ones included.
    ''' </summary>
    Public Sub doSaveColors(Optional ByVal inColorTheme As String = "", Optional ByVal bypassUI As Boolean = False)
        '//Save a color theme

        Dim sCurrColorTheme As String = getConfigValueByParam("ezfpcolortheme")
        Dim sNewColorTheme As String = ""

        ' A blank inColorTheme counts as no name, so the prompt is shown instead.
        If inColorTheme.Trim.Length > 0 Then
            sNewColorTheme = inColorTheme
        Else
            sNewColorTheme = frmEZFPMessageBox.showEZFPInputBox("Enter theme name:", "Save colors", sCurrColorTheme, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        End If

        ' Double quotes are stripped after trimming, so a name entered as '  My "Dark" ' is saved
        ' as 'My Dark'. If nothing is left, the method ends without saving.
        sNewColorTheme = sNewColorTheme.Trim.Replace(Chr(34), "")
        If sNewColorTheme <> "" Then
            ' The existence check uses the lowercased name, so names that differ only in case are
            ' treated as the same theme.
            If bypassUI = False AndAlso g_colorthemes.ContainsKey(LCase(sNewColorTheme)) = True Then
                Select Case LCase(sNewColorTheme)
                    ' These built-in theme names are refused outright. Any other existing name
                    ' needs the user's consent to be overwritten.
                    Case "ezfp goldenrod", "ezfp azure", "ezfp quicksilver", "ezfp olive", "ezfp obsidian", "ezfp classic", "ezfp midnight", "ezfp sleek", "ezfp crimson", "ezfp cobalt", "ezfp satin blue", "ezfp ambiance", "ezfp autotheme", "ezfp alpine"
                        frmEZFPMessageBox.showEZFPMsgBox("Can't overwrite this theme. Please choose a different theme name.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                        Exit Sub
                    Case Else
                        If frmEZFPMessageBox.showEZFPMsgBox("Theme already exists. Overwrite?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then Exit Sub
                End Select
            End If

            ' The 26 colors are joined by ':' with no trailing separator. Each value is identified
            ' only by its position, so the order of these appends is the stored format.
            Dim sBldr As New StringBuilder()

            sBldr.Append(g_programColors.cPageHighlight + ":")                            '//color1 - cPageHighlight
            sBldr.Append(g_programColors.cPageHighlightForecolor + ":")                   '//color2 - cPageHighlightForecolor
            sBldr.Append(g_programColors.cPageBackcolor + ":")                            '//color3 - cPageBackcolor
            sBldr.Append(g_programColors.cMovieListRowSelected + ":")                     '//color4 - cMovieListRowSelected
            sBldr.Append(g_programColors.cMovieListRowSelectedForecolor + ":")            '//color5 - cMovieListRowSelectedForecolor
            sBldr.Append(g_programColors.cMovieListRowHighlight + ":")                    '//color6 - cMovieListRowHighlight
            sBldr.Append(g_programColors.cMovieListRowHighlightForecolor + ":")           '//color7 - cMovieListRowHighlightForecolor
            sBldr.Append(g_programColors.cPageHdrBackcolor + ":")                         '//color8 - cPageHdrBackcolor
            sBldr.Append(g_programColors.cPageHdrSelected + ":")                          '//color9 - cPageHdrSelected
            sBldr.Append(g_programColors.cPageHdrForecolor + ":")                         '//color10 - cPageHdrForecolor
            sBldr.Append(g_programColors.cMainBackcolor + ":")                            '//color11 - cMainBackcolor
            sBldr.Append(g_programColors.cMainForecolor + ":")                            '//color12 - cMainForecolor
            sBldr.Append(g_programColors.cStatusBackcolor + ":")                          '//color13 - cStatusBackcolor
            sBldr.Append(g_programColors.cStatusForecolor + ":")                          '//color14 - cStatusForecolor
            sBldr.Append(g_programColors.cRatingColor + ":")                              '//color15 - cRatingColor
            sBldr.Append(g_programColors.cPageFontColor + ":")                            '//color16 - cPageFontColor
            sBldr.Append(g_programColors.cPageLinkFontColor + ":")                        '//color17 - cPageLinkFontColor
            sBldr.Append(g_programColors.cThumbnailBorderColor + ":")                     '//color18 - cThumbnailBorderColor
            sBldr.Append(g_programColors.cMovieListRow + ":")                             '//color19 - cMovieListRow
            sBldr.Append(g_programColors.cMovieListRowForecolor + ":")                    '//color20 - cMovieListRowForecolor
            sBldr.Append(g_programColors.cDropShadow + ":")                               '//color21 - cDropShadow
            sBldr.Append(g_programColors.cMenuBackcolor + ":")                            '//color22 - cMenuBackcolor
            sBldr.Append(g_programColors.cMenuForecolor + ":")                            '//color23 - cMenuForecolor
            sBldr.Append(g_programColors.cImageColor + ":")                               '//color24 - cImageColor
            sBldr.Append(g_programColors.cMediaDetailsLabel + ":")                        '//color25 - cMediaDetailsLabel
            sBldr.Append(g_programColors.cLightboxHighlightForeColor)                   '//color26 - cLightboxHighlightForeColor

            ' The entry key is the theme name prefixed with "ezfptheme:". The string built above
            ' is its value.
            setConfigValueByParam("ezfptheme:" & sNewColorTheme, sBldr.ToString(), Nothing, True, False)
            sBldr.Clear()

            ' After the write, the theme list is reloaded, the new theme is applied and the color
            ' picker is rebuilt in that order.
            doLoadGlobalColorThemes()
            loadColorTheme(sNewColorTheme, False, "")
            buildEZFPColorPicker(False, True)
            ' The confirmation is suppressed for silent saves, matching the skipped overwrite
            ' prompt.
            If bypassUI = False Then
                frmEZFPMessageBox.showEZFPMsgBox("Theme <b>'" + sNewColorTheme + "'</b> has been saved.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
        End If
    End Sub

    Private Sub chkScaleLightbox_CheckedChanged(sender As Object, e As EventArgs) Handles chkScaleLightbox.CheckedChanged
        ' While bypassUpdateConfig is set, the change is neither stored nor used to rebuild the
        ' picture page.
        If bypassUpdateConfig = False Then
            setConfigValueByParam("scalelightbox", CStr(chkScaleLightbox.Checked), Nothing, False, False)
            rebuildPicturePage(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Stores the scale as text, for example a value of 80 is stored as "80", then redraws the
    ''' picture page.
    ''' </summary>
    Private Sub nLightBoxImageScale_ValueChanged(sender As Object, e As EventArgs) Handles nLightBoxImageScale.ValueChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("scalelightboxsize", CStr(nLightBoxImageScale.Value), Nothing, False, False)
            rebuildPicturePage(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' CStr of the Checked state stores "True" or "False". No page is rebuilt here.
    ''' </summary>
    Private Sub chkMoviesPageDivider_CheckedChanged(sender As Object, e As EventArgs) Handles chkMoviesPageDivider.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("enablepagedividermovies", CStr(chkMoviesPageDivider.Checked), Nothing, False, False)
        End If
    End Sub

    Private Sub chkPicturesPageDivider_CheckedChanged(sender As Object, e As EventArgs) Handles chkPicturesPageDivider.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("enablepagedividerpictures", CStr(chkPicturesPageDivider.Checked), Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Updates the global flag first, because doSetBackgroundPattern and later saves read it.
    ''' </summary>
    Public Sub doSetBackgroundStretch(ByVal stretch As Boolean)
        g_ezfppagebackground_stretch = stretch

        ' Stretch is stored as "Y" when on and as an empty value when off.
        setConfigValueByParam("ezfppagebackground_stretch", If(g_ezfppagebackground_stretch = True, "Y", ""), Nothing, False, False)
        doSetBackgroundPattern(True, "", "")
    End Sub

    ''' <summary>
    ''' Updates the global tiling flag before regenerating the background.
    ''' </summary>
    Public Sub doSetBackgroundRepeat(ByVal repeat As Boolean)
        g_ezfppagebackground_tile = repeat

        ' Tiling uses the inverse convention: an empty value means tiling is on and only "N" turns
        ' it off.
        setConfigValueByParam("ezfppagebackground_tile", If(g_ezfppagebackground_tile = True, "", "N"), Nothing, False, False)
        doSetBackgroundPattern(True, "", "")
    End Sub

    ''' <summary>
    ''' idx is a position in the key order of g_pagebackgrounds. The entry's value, not its key, is
    ''' the background name that gets stored.
    ''' </summary>
    Public Sub doSetBackground(ByVal idx As Integer)
        Dim sCurrPagebackground As String = g_pagebackgrounds(g_pagebackgrounds.Keys(idx))

        ' Picking the "choose file..." entry becomes the "custom" background once a file is
        ' selected. Cancelling the dialog leaves every setting as it was.
        If sCurrPagebackground.Equals("choose file...") = True Then
            sCurrPagebackground = "custom"
            If OpenFileDialog3.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                setConfigValueByParam("customwebbackground", OpenFileDialog3.FileName, Nothing, False, False)
                ezfpWebBackground = OpenFileDialog3.FileName
            Else
                Exit Sub
            End If
        End If

        ' The chosen name is stored both globally and in config before the image is regenerated
        ' and the colors reapplied.
        g_ezfppagebackground = sCurrPagebackground
        setConfigValueByParam("ezfppagebackground", g_ezfppagebackground, Nothing, False, False)
        doSetBackgroundPattern(True, "", "")
    End Sub

    ''' <summary>
    ''' Both optional strings override the defaults: _g_ezfppagebackground replaces the stored
    ''' background name, and inbackgroundimage replaces the output file path. Image generation is
    ''' skipped when the stored background is "none" and no override name is given.
    ''' </summary>
    Private Sub doSetBackgroundPattern(Optional ByVal doupdate As Boolean = False, Optional ByVal _g_ezfppagebackground As String = "", Optional ByVal inbackgroundimage As String = "")
        Dim sBackgroundColor As String
        Dim sBackcolor As String
        Dim bBackgroundImg As Bitmap

        If g_ezfppagebackground <> "none" Or _g_ezfppagebackground.Length > 0 Then
            sBackgroundColor = ""
            sBackcolor = "#" + g_programColors.cPageBackcolor
            ' By default the generated image goes to a fixed file under the local app data
            ' graphics folder and is tinted toward the page back color.
            ezfpWebBackground = getNativePath(LocalAppDataFolder & "\graphics\ezfp-background.png")

            ' With an explicit output path, the tint target becomes the fixed color #D9D8D8 rather
            ' than the theme's page color.
            If inbackgroundimage.Length > 0 Then
                ezfpWebBackground = inbackgroundimage
                sBackcolor = "#D9D8D8"
            End If

            If _g_ezfppagebackground.Length = 0 Then _g_ezfppagebackground = g_ezfppagebackground

            ' Each preset pairs a bundled bitmap with the base color it was drawn in. The block
            ' after the Select replaces that base color with sBackcolor.
            Select Case _g_ezfppagebackground
                Case "blend 1"
                    bBackgroundImg = My.Resources.ezfp_background_blend1
                    sBackgroundColor = "#0A0A0A"
                Case "blend 2"
                    bBackgroundImg = My.Resources.ezfp_background_blend2
                    sBackgroundColor = "#131313"
                Case "blend 3"
                    bBackgroundImg = My.Resources.ezfp_background_blend3
                    sBackgroundColor = "#282828"
                Case "blend 4"
                    bBackgroundImg = My.Resources.ezfp_background_blend4
                    sBackgroundColor = "#070707"
                ' Blend 5 leaves sBackgroundColor empty, so the shared recolor step is skipped. It
                ' picks a light or dark template by testing the page color against a threshold of
                ' 220, and writes the template unchanged when the page color exactly matches the
                ' template's own base color.
                Case "blend 5"
                    '//This one we actually do create an image
                    sBackgroundColor = ""

                    If isLightColor(ColorTranslator.FromHtml(sBackcolor), True, 220) = True Then
                        bBackgroundImg = My.Resources.ezfp_default_light
                        ' The comparison is an exact string match, so it only applies when the
                        ' page color has the same form, such as "#ffffff".
                        If sBackcolor.Equals("#ffffff") = True Then
                            bBackgroundImg.Save(ezfpWebBackground, ImageFormat.Png)
                        Else
                            Using bRecolored As Bitmap = doRecolorImage(bBackgroundImg, ColorTranslator.FromHtml("#ffffff"), ColorTranslator.FromHtml(sBackcolor), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                                bRecolored.Save(ezfpWebBackground, ImageFormat.Png)
                            End Using
                        End If
                    Else
                        bBackgroundImg = My.Resources.ezfp_default_dark
                        If sBackcolor.Equals("#1a1a1a") = True Then
                            bBackgroundImg.Save(ezfpWebBackground, ImageFormat.Png)
                        Else
                            Using bRecolored As Bitmap = doRecolorImage(bBackgroundImg, ColorTranslator.FromHtml("#1a1a1a"), ColorTranslator.FromHtml(sBackcolor), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                                bRecolored.Save(ezfpWebBackground, ImageFormat.Png)
                            End Using
                        End If
                    End If
                Case "carbon-fibre"
                    bBackgroundImg = My.Resources.ezfp_background_carbon_fibre
                    sBackgroundColor = "#282828"
                Case "diamond"
                    bBackgroundImg = My.Resources.ezfp_background_diamond_upholstery
                    sBackgroundColor = "#ebebeb"
                Case "grid"
                    bBackgroundImg = My.Resources.ezfp_background_tiny_grid
                    sBackgroundColor = "#fafafa"
                Case "micro-carbon"
                    bBackgroundImg = My.Resources.ezfp_background_micro_carbon
                    sBackgroundColor = "#222222"
                Case "tiles"
                    bBackgroundImg = My.Resources.ezfp_background_tiles
                    sBackgroundColor = "#f5f5f5"
                ' Custom backgrounds are never recolored. If the configured file exists,
                ' ezfpWebBackground points straight at it and nothing is written.
                Case "custom"
                    sBackgroundColor = ""
                    ezfpWebBackground = getConfigValueByParam("customwebbackground")
                    If ezfpWebBackground.Length > 0 Then
                        If File.Exists(ezfpWebBackground) = True Then
                            Exit Select
                        Else
                            ' A missing custom file falls back to the default output path, which
                            ' is used without getNativePath and keeps whatever image was last
                            ' written there.
                            ezfpWebBackground = LocalAppDataFolder & "\graphics\ezfp-background.png"
                        End If
                    Else
                        ezfpWebBackground = LocalAppDataFolder & "\graphics\ezfp-background.png"
                    End If
                ' Any unrecognised name, including an empty one, is drawn as micro-carbon.
                Case Else
                    bBackgroundImg = My.Resources.ezfp_background_micro_carbon
                    sBackgroundColor = "#222222"
            End Select

            ' Only the preset cases set a base color, so only they reach this recolor-and-save
            ' step.
            If sBackgroundColor.Length > 0 Then
                Using bRecolored As Bitmap = doRecolorImage(bBackgroundImg, ColorTranslator.FromHtml(sBackgroundColor), ColorTranslator.FromHtml(sBackcolor), 0, 0, Nothing, False, RotateFlipType.RotateNoneFlipNone, -1)
                    bRecolored.Save(ezfpWebBackground, ImageFormat.Png)
                End Using
            End If

            ' Releases the resource bitmap fetched above. "custom" never sets it, so it is still
            ' Nothing here.
            If IsNothing(bBackgroundImg) = False Then
                bBackgroundImg.Dispose()
                bBackgroundImg = Nothing
            End If
        End If

        ' The colors are reapplied even when no image was produced, for example with background
        ' "none". toggleDoingUpdateColors brackets doApplyColors on both sides.
        If doupdate = True Then
            toggleDoingUpdateColors(True)
            colorsUpdated = True
            doApplyColors()
            toggleDoingUpdateColors(False)
        End If
    End Sub

    ''' <summary>
    ''' This handler stores the value without checking bypassUpdateConfig, so changes made from code
    ''' are stored too.
    ''' </summary>
    Private Sub chkVideoThumbnailMaxSize_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoThumbnailMaxSize.CheckedChanged
        setConfigValueByParam("videothumbnailmaxsize", CStr(chkVideoThumbnailMaxSize.Checked), Nothing, False, False)
    End Sub

    Private Sub chkSmoothScrolling_CheckedChanged(sender As Object, e As EventArgs) Handles chkSmoothScrolling.CheckedChanged
        If bypassUpdateConfig = False Then
            setConfigValueByParam("enablesmoothscrolling", CStr(chkSmoothScrolling.Checked), Nothing, False, False)
            doToggleSmoothScroll()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every view that renders a scrolling page, so the new scroll setting shows
    ''' everywhere without a restart.
    ''' </summary>
    Public Sub doToggleSmoothScroll()
        rebuildVideoPage()
        rebuildPicturePage(-1, True)
        refreshVidFolders()
        refreshPicFolders()
        loadContentTagInfo(False, False)
        frmMain.updateBookmarkPlaylistDisplay()
    End Sub

    ''' <summary>
    ''' Settings are held as comma-separated key:value pairs, for example
    ''' "scrollspeed:60,autohide:false". Each recognised key fills one control on the dialog before
    ''' it opens.
    ''' </summary>
    Private Sub cbSmoothScrollSettings_Click(sender As Object, e As EventArgs) Handles cbSmoothScrollSettings.Click
        Dim sParts() As String
        Dim sSubParts() As String

        frmNiceScrollSettings.recolorMe()

        ' An empty setting is replaced by the defaults, and the defaults are kept in the global
        ' from then on.
        If EZFP_NICESCROLL_SETTINGS.Trim().Length = 0 Then
            EZFP_NICESCROLL_SETTINGS = getDefaultNiceScrollSettings()
        End If

        sParts = Split(EZFP_NICESCROLL_SETTINGS, ",")

        For x As Integer = 0 To sParts.Length - 1
            sSubParts = Split(sParts(x), ":")

            ' Unrecognised keys are ignored. Numeric values go through CDec, so "60" sets the
            ' control to 60.
            Select Case sSubParts(0).Trim()
                Case "scrollspeed"
                    frmNiceScrollSettings.nScrollSpeed.Value = CDec(sSubParts(1))
                Case "scrollbarwidth"
                    frmNiceScrollSettings.nScrollWidth.Value = CDec(sSubParts(1))
                Case "mousescrollspeed"
                    frmNiceScrollSettings.nMouseScrollSpeed.Value = CDec(sSubParts(1))
                Case "autohide"
                    ' Only the exact text "false" clears the auto-hide box. Any other value,
                    ' including "False", leaves it checked.
                    If sSubParts(1) = "false" Then
                        frmNiceScrollSettings.chkAutoHideScroll.Checked = False
                    Else
                        frmNiceScrollSettings.chkAutoHideScroll.Checked = True
                    End If
            End Select
        Next

        ' The dialog is shown modally, so this handler returns only after the dialog closes.
        frmNiceScrollSettings.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs only when the user agrees to restart.
    ''' </summary>
    Private Sub cbPatchContentCasing_Click(sender As Object, e As EventArgs) Handles cbPatchContentCasing.Click
        If frmEZFPMessageBox.showEZFPMsgBox("EazyFlixPix needs to be restarted to run this fix. It may take a few seconds to a few minutes to run depending on the amount of content you have." & vbNewLine & vbNewLine & "Restart now?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ' The dbfilenamefix setting is emptied before the form closes. g_ApplicationExit = 2
            ' is the same value the registry handler sets after its restart message.
            setConfigValueByParam("dbfilenamefix", "", Nothing, False, False)
            g_ApplicationExit = 2
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Showing only the last subfolder and showing the full picture path are kept from both being
    ''' on: checking this box unchecks the full-path box.
    ''' </summary>
    Private Sub chkFolderOnlyLastSubfolder_CheckedChanged(sender As Object, e As EventArgs) Handles chkFolderOnlyLastSubfolder.CheckedChanged
        If bypassUpdateConfig = False Then
            If chkFolderOnlyLastSubfolder.Checked = True Then
                If chkPictureFullPath.Checked = True Then
                    chkPictureFullPath.Checked = False
                End If
            End If
            setConfigValueByParam("showsubfolderonly", CStr(chkFolderOnlyLastSubfolder.Checked), Nothing, False, False)
            rebuildPicturePage(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until the picker page reports it has loaded, since the script runs inside
    ''' wbColorPicker.
    ''' </summary>
    Private Sub updateEZFPColorPalette()
        Dim sScript As String

        If bEZFPColorPickerLoaded = True Then
            sScript = ""
            ' A jQuery snippet gives every element with class hdrezfpcp the theme's header back
            ' color and white text.
            sScript = sScript + "         $('.hdrezfpcp').each(function(){"
            sScript = sScript + "             $(this).css('background-color', '#" + g_programColors.cPageHdrBackcolor + "');"
            sScript = sScript + "             $(this).css('color', '#ffffff');"
            sScript = sScript + "         }); "

            execJSScript(wbColorPicker, sScript)
        End If
    End Sub

    ''' <summary>
    ''' As with the thumbnail size option, this is stored without checking bypassUpdateConfig.
    ''' </summary>
    Private Sub chkAutoRefreshPictures_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoRefreshPictures.CheckedChanged
        setConfigValueByParam("autorefreshpictures", CStr(chkAutoRefreshPictures.Checked), Nothing, False, False)
    End Sub

    Private Sub cbDisableLongRuningScriptMsg_Click(sender As Object, e As EventArgs) Handles cbDisableLongRuningScriptMsg.Click
        '//Changes the long running script timer from 5 or 10 seconds to never
        If frmEZFPMessageBox.showEZFPMsgBox("If you're getting a long running script notification, this will disable it by updating the following Registry key:" & Environment.NewLine & Environment.NewLine & "HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Styles\MaxScriptStatements", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Ok Then
            ' The write happens only after the user confirms with OK.
            Try
                ' -1 written as a DWORD is stored as 0xFFFFFFFF, the largest unsigned value. The
                ' application then closes for a restart, using the same exit code as the casing
                ' fix.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Styles", "MaxScriptStatements", -1, RegistryValueKind.DWord)

                frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                g_ApplicationExit = 2
                Me.Close()
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Error creating registry key!", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End If
    End Sub
End Class
