' Backs several settings pages: fonts, the automatic colour theme, player mouse-button options and
' the video and picture folder trees. The font page is built once as an HTML file and shown in
' wbFonts, and setFont applies each later edit to ezfpFontsCollection, the stored config and the
' live preview. The auto theme shifts a fixed set of reference colours by the gap between the
' user's chosen colour and a base colour, then saves the result as a named colour set. Most
' checkbox and combo handlers store their value under a config key only while bypassUpdateConfig
' is False, and some also rebuild pages. Folder-tree callbacks set the refresh flag in the SQL CE
' paths table and drive the tree pages through script, while the rest forward to frmMain.
Imports System.Data.SqlServerCe

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    Private Sub doBuildFontWebPage()
        ' A Static local in an instance method keeps its value per form instance, so the page is
        ' generated and navigated only on the first call; later calls leave wbFonts showing the
        ' existing page.
        Static doneFontsBuild As Boolean

        If Not doneFontsBuild Then
            doneFontsBuild = True

            Dim s As New System.Text.StringBuilder

            ' Choices for every font-name dropdown, joined with UDELIM. Each name here needs a
            ' matching .ezfp-<name without space> CSS class below so the option label can be drawn
            ' in its own font.
            Dim dftfont As String = "Arial" & UDELIM _
                                 & "Calibri" & UDELIM _
                                 & "Geneva" & UDELIM _
                                 & "Helvetica" & UDELIM _
                                 & "Oswald" & UDELIM _
                                 & "Roboto Condensed" & UDELIM _
                                 & "sans-serif" & UDELIM _
                                 & "Tahoma" & UDELIM _
                                 & "Verdana"
            ' Builds the size choices 8, 10, 12 … 32 (13 values) joined by UDELIM; the Length
            ' check keeps a delimiter from leading the list.
            Dim dftsize As String = ""
            For i As Integer = 8 To 32 Step 2
                If dftsize.Length > 0 Then
                    dftsize &= UDELIM
                End If

                dftsize &= i.ToString
            Next
            Dim dftweight As String = "bold" & UDELIM & "normal"

            ' Supplies the page head and shared styles and scripts; the literal "</head><BODY>"
            ' further down closes what this call opens.
            s.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", False, "maincontainer", False, 1, False, 0, False, False, False, False, False, False, False, True, False, False, False, False, False, False, False, False))

            s.Append("<style>")
            s.Append(".ezfp-filter-label{")
            s.Append("  color:#000000 !important;")
            s.Append("}")
            s.Append(".ezfp-fontoptions-table{")
            s.Append("  border:none;")
            s.Append("  margin-left:10px;")
            s.Append("}")
            s.Append("td{")
            s.Append("  padding: 10px 5px 8px 5px;")
            s.Append("}")
            ' Each font row is separated by a light grey bottom border.
            s.Append("tr{border-bottom:1px solid #ededed; }")

            'used to set fonts to font label class name so they will show up as that font
            s.Append(".ezfp-Arial{")
            s.Append("  font-family:Arial;")
            s.Append("}")
            s.Append(".ezfp-Calibri{")
            s.Append("  font-family:Calibri;")
            s.Append("}")
            s.Append(".ezfp-Geneva{")
            s.Append("  font-family:Geneva;")
            s.Append("}")
            s.Append(".ezfp-Helvetica{")
            s.Append("  font-family:Helvetica;")
            s.Append("}")
            s.Append(".ezfp-Oswald{")
            s.Append("  font-family:Oswald;")
            s.Append("}")
            ' The class name drops the space because the page script builds the class from the
            ' label text with replace(' ', ''): "Roboto Condensed" becomes ezfp-RobotoCondensed.
            s.Append(".ezfp-RobotoCondensed{")
            s.Append("  font-family:Roboto Condensed;")
            s.Append("}")
            s.Append(".ezfp-sans-serif{")
            s.Append("  font-family:sans-serif;")
            s.Append("}")
            s.Append(".ezfp-Tahoma{")
            s.Append("  font-family:Tahoma;")
            s.Append("}")
            s.Append(".ezfp-Verdana{")
            s.Append("  font-family:Verdana;")
            s.Append("}")

            s.Append("</style>")

            s.Append("</head><BODY>")
            s.Append("<table class=""ezfp-fontoptions-table"">")
            ' One table row per font entry; the row's element ids are the collection key with its
            ' dots removed, so setFont can find them again by stripping the dot it adds back.
            For Each fnt In ezfpFontsCollection
                Select Case fnt.Value.key
                    ' These two keys get no row, and the ready script below skips them as well, so
                    ' neither can be edited here.
                    Case ".ezfpquicksearch", ".ezfpquicksearchlist"
                        'ignore these
                    Case Else
                        s.Append("<tr>")

                        s.Append("<td>")
                        ' Preview text drawn in the entry's current family, size in px and weight;
                        ' setFont later restyles this span by the same id.
                        s.Append("<span id=""" & fnt.Value.key.Replace(".", "") & """ style=""font-family:" & fnt.Value.fontName & ";font-size:" & fnt.Value.fontSize & "px;font-weight:" & fnt.Value.fontWeight & ";"">" & fnt.Value.fontTitle & "</span>")
                        s.Append("</td>")

                        ' Three dropdowns per row with ids suffixed __fontname, __fontsize and
                        ' __fontweight; the 1, 2 and 3 passed here match the settingstype values
                        ' setFont handles. The current value of the entry is passed as the
                        ' selection.
                        frmMain.doCreateDisplayControls(s, 200, 1, fnt.Value.key.Replace(".", "") & "__fontname", 2, "", dftfont, "", 200, 0, fnt.Value.fontName, "", "", "", False)
                        frmMain.doCreateDisplayControls(s, 200, 2, fnt.Value.key.Replace(".", "") & "__fontsize", 2, "", dftsize, "", 100, 0, CStr(fnt.Value.fontSize), "", "", "", False)
                        frmMain.doCreateDisplayControls(s, 200, 3, fnt.Value.key.Replace(".", "") & "__fontweight", 2, "", dftweight, "", 100, 0, fnt.Value.fontWeight, "", "", "", False)

                        s.Append("</tr>")
                End Select
            Next
            s.Append("</table> ")

            ' After the page loads, tags every option label and the selected label of each
            ' font-name dropdown with its ezfp- class so each name renders in its own typeface.
            s.Append("<script type='text/javascript'>")
            s.Append("$(document).ready(function() { ")
            For Each fnt In ezfpFontsCollection
                Select Case fnt.Value.key
                    Case ".ezfpquicksearch", ".ezfpquicksearchlist"
                        'ignore these
                    Case Else
                        s.Append("$('#" & fnt.Value.key.Replace(".", "") & "__fontname label.dd-option-text').each(function(){")
                        ' JavaScript replace with a string pattern removes only the first space,
                        ' so a name with two spaces would not match any class defined above.
                        s.Append("             $(this).addClass('ezfp-' + $(this).text().replace(' ', ''));")
                        s.Append("}); ")

                        s.Append("$('#" & fnt.Value.key.Replace(".", "") & "__fontname label.dd-selected-text').each(function(){")
                        s.Append("             $(this).addClass('ezfp-' + $(this).text().replace(' ', ''));")
                        s.Append("}); ")
                End Select
            Next

            s.Append("});")
            s.Append("</script>")

            s.Append("</BODY></HTML>")

            ' The page is written to the temp folder and then loaded from there, so the file must
            ' be written before Navigate is called.
            QuickWriteFile(LocalAppDataTempFolder & "\fonts.htm", s.ToString, False, False)

            wbFonts.Navigate(LocalAppDataTempFolder & "\fonts.htm")

            s = Nothing
        End If
    End Sub

    Public Sub setFont(ByVal settingstype As Integer, ByVal value As String, ByVal css As String)
        'called from JS when an update is made on the page
        css = "." & css
        ' Keys in ezfpFontsCollection start with a dot, which the caller omits; a key that is not
        ' found is silently ignored.
        If ezfpFontsCollection.ContainsKey(css) Then

            Dim p As ezfpFonts = ezfpFontsCollection.Item(css)

            Dim scss As String = ""
            ' settingstype 1 sets the family, 2 the size and 3 the weight; for 2, CInt throws if
            ' value is not numeric.
            Select Case settingstype
                Case 1
                    scss = "font-family"
                    p.fontName = value
                Case 2
                    scss = "font-size"
                    p.fontSize = CInt(value)
                Case 3
                    scss = "font-weight"
                    p.fontWeight = value
            End Select

            ' Storing p back into the collection keeps the change whether ezfpFonts is a class or
            ' a structure.
            ezfpFontsCollection.Item(css) = p

            ' The whole font entry is saved as one config value under the dotted key, not just the
            ' property that changed.
            setConfigValueByParam(css, p.getFontConfig, Nothing, False, False)

            ' Restyles the preview span live; sizes get "px" appended. For example settingstype 2,
            ' value "14", css "abc" runs $('#abc').css('font-size','14px').
            execJSScript(Me.wbFonts, "$('#" & css.Replace(".", "") & "').css('" & scss & "','" & value & If(settingstype = 2, "px", "") & "');", False)
            ' A new family selection replaces the selected label, so it is re-tagged with its
            ' ezfp- class to keep showing in that typeface.
            execJSScript(Me.wbFonts, "$('#" & css.Replace(".", "") & "__fontname label.dd-selected-text').each(function(){ $(this).addClass('ezfp-' + $(this).text().replace(' ', '')); });", False)

            Select Case css
                ' This font feeds the generated tree and grid CSS, so those are rebuilt at once
                ' along with the image colours.
                Case ".folder-tag-tree-font"
                    updateImageColors()
                    frmMain.doCreateEZFPFancyTreeCustomCSS(True, False)
                    frmMain.doCreateEZFPGridCustomCSS(True, 1)
                    frmMain.doCreateEZFPGridCustomCSS(True, 2)
                Case Else
                    ' Other fonts only set fontsUpdated here instead of triggering a rebuild.
                    fontsUpdated = True
            End Select
        End If
    End Sub


    Private Sub chkDisableScreensaver_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDisableScreensaver.CheckedChanged
        ' bypassUpdateConfig is checked so that setting the control from code does not write the
        ' value straight back to config.
        If Not bypassUpdateConfig Then
            setConfigValueByParam("disablescreensaver", CStr(chkDisableScreensaver.Checked), Nothing, False, False)
        End If
    End Sub

    Private Sub lblAutoSelectColor_Click(sender As System.Object, e As System.EventArgs) Handles lblAutoSelectColor.Click
        With ColorDialog1
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The label's back colour is the source getAutoThemeColor reads, so it must be set
                ' before the theme is applied.
                lblAutoSelectColor.BackColor = .Color
                ' The chosen colour is also stored as an HTML colour string under autothemecolor.
                setConfigValueByParam("autothemecolor", ColorTranslator.ToHtml(.Color), Nothing, False, False)

                doApplyAutoColorTheme()
            End If
        End With
    End Sub

    Private Sub doApplyAutoColorTheme()
        ' Each reference colour below is moved by the same offset as the chosen colour is from the
        ' base #1f2127, keeping the contrast between roles the same as in the reference palette.
        g_programColors.cPageHighlight = getAutoThemeColor(ColorTranslator.FromHtml("#3a567f"))
        g_programColors.cPageHighlightForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#ffffff"))
        g_programColors.cPageBackcolor = getAutoThemeColor(ColorTranslator.FromHtml("#1b2838"))
        g_programColors.cMovieListRowSelected = getAutoThemeColor(ColorTranslator.FromHtml("#3a567f"))
        g_programColors.cMovieListRowSelectedForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#ffffff"))
        g_programColors.cMovieListRow = getAutoThemeColor(ColorTranslator.FromHtml("#1b2838"))
        g_programColors.cMovieListRowForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#aab7c8"))
        g_programColors.cMovieListRowHighlight = getAutoThemeColor(ColorTranslator.FromHtml("#1b2838"))
        g_programColors.cMovieListRowHighlightForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#aab7c8"))
        g_programColors.cPageHdrBackcolor = getAutoThemeColor(ColorTranslator.FromHtml("#1f2127"))
        g_programColors.cPageHdrSelected = getAutoThemeColor(ColorTranslator.FromHtml("#ffffff"))
        g_programColors.cPageHdrForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#cbcbcb"))
        g_programColors.cMainBackcolor = getAutoThemeColor(ColorTranslator.FromHtml("#000c1a"))
        g_programColors.cMainForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#000000"))
        g_programColors.cStatusBackcolor = getAutoThemeColor(ColorTranslator.FromHtml("#000000"))
        g_programColors.cStatusForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#ffffff"))
        ' The rating colour is a fixed value and is not shifted by the chosen colour.
        g_programColors.cRatingColor = "180:100:100"

        g_programColors.cPageFontColor = getAutoThemeColor(ColorTranslator.FromHtml("#aab7c8"))
        g_programColors.cThumbnailBorderColor = getAutoThemeColor(ColorTranslator.FromHtml("#446a9e"))
        g_programColors.cPageLinkFontColor = getAutoThemeColor(ColorTranslator.FromHtml("#ffffff"))
        g_programColors.cDropShadow = getAutoThemeColor(ColorTranslator.FromHtml("#7c7c7c"))

        g_programColors.cMenuBackcolor = getAutoThemeColor(ColorTranslator.FromHtml("#1f2127"))
        g_programColors.cMenuForecolor = getAutoThemeColor(ColorTranslator.FromHtml("#cbcbcb"))
        g_programColors.cImageColor = getAutoThemeColor(ColorTranslator.FromHtml("#576d90"))
        g_programColors.cMediaDetailsLabel = getAutoThemeColor(ColorTranslator.FromHtml("#aab7c8"))

        ' The colours are marked as updating before they are saved under the set name "ezfp
        ' autotheme".
        toggleDoingUpdateColors(True)
        doSaveColors("ezfp autotheme", True)

        ' Timer1 is enabled only after the new colours are stored in g_programColors and saved.
        Timer1.Enabled = True
    End Sub

    Private Sub cbApplyAutoColorTheme_Click(sender As System.Object, e As System.EventArgs) Handles cbApplyAutoColorTheme.Click
        doApplyAutoColorTheme()
    End Sub

    ''' <summary>
    ''' Offsets inColor per channel by (chosen colour − base #1f2127) and clamps each channel to
    ''' 0..255. Example with chosen #3f4147 and input #3a567f: R = 63 + (58 − 31) = 90, G = 65 + (86
    ''' − 33) = 118, B = 71 + (127 − 39) = 159, giving 5A769F. An input equal to the base returns
    ''' the chosen colour itself.
    ''' </summary>
    Private Function getAutoThemeColor(ByRef inColor As Color) As String
        Dim baseColor As Color = ColorTranslator.FromHtml("#1f2127")
        Dim customAutoColor As Color = lblAutoSelectColor.BackColor
        Dim A As Byte = inColor.A
        ' This fallback is returned if the conversion throws, because the Catch discards the
        ' exception.
        Dim cHtml As String = "#fcfcfc"

        Try
            If A > 0 Then
                A = A
            End If

            Dim rv As Integer
            Dim gv As Integer
            Dim bv As Integer
            Dim r As Byte = inColor.R
            Dim g As Byte = inColor.G
            Dim b As Byte = inColor.B
            ' CInt makes the subtraction run as Integer, so a negative difference is possible and
            ' is clamped below instead of failing as a Byte.
            rv = customAutoColor.R + (CInt(r) - baseColor.R)
            If rv > 255 Then
                rv = 255
            End If
            If rv < 0 Then
                rv = 0
            End If

            gv = customAutoColor.G + (CInt(g) - baseColor.G)
            If gv > 255 Then
                gv = 255
            End If
            If gv < 0 Then
                gv = 0
            End If

            bv = customAutoColor.B + (CInt(b) - baseColor.B)
            If bv > 255 Then
                bv = 255
            End If
            If bv < 0 Then
                bv = 0
            End If


            ' ToHtml writes only red, green and blue, so the alpha passed here does not appear in
            ' the result.
            cHtml = ColorTranslator.ToHtml(Color.FromArgb(A, rv, gv, bv))
        Catch ex As Exception

        End Try

        ' The leading "#" is removed, so callers receive six hex digits only.
        Return cHtml.Replace("#", "")
    End Function

    Private Sub chkAutoSwitchPlayer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAutoSwitchPlayer.CheckedChanged
        ' This handler has no bypassUpdateConfig check, so it writes config even when the box is
        ' set from code.
        setConfigValueByParam("autoswitchplayer", CStr(chkAutoSwitchPlayer.Checked), Nothing, False, False)
    End Sub

    Private Sub chkAllowScrollUp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAllowScrollUp.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("allowscrollup", CStr(chkAllowScrollUp.Checked), Nothing, False, False)
            ' Both the video and picture pages are rebuilt so the new scroll setting takes effect
            ' on each.
            remakeVideoPage(True, False)
            rebuildPicturePage(-1, True)
        End If
    End Sub

    Private Sub chkEnableSelectable_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnableSelectable.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("enableselectable", CStr(chkEnableSelectable.Checked), Nothing, False, False)

            ' The setting is applied by refreshing the web panels.
            doRefreshWebPanels()
        End If
    End Sub

    Private Sub chkShowMenuBackgroundOverlay_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowMenuBackgroundOverlay.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("menubackgroundoverlay", CStr(chkShowMenuBackgroundOverlay.Checked), Nothing, False, False)

            doRefreshWebPanels()
        End If
    End Sub

    Private Sub chkClipCategoryThumbnail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkClipCategoryThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipcategorythumbnail", CStr(chkClipCategoryThumbnail.Checked), Nothing, False, False)

            ' Only the picture page is rebuilt, since it shows the thumbnails.
            rebuildPicturePage(-1, True)
        End If
    End Sub

    Private Sub chkClipFolderThumbnail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkClipFolderThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipfolderthumbnail", CStr(chkClipFolderThumbnail.Checked), Nothing, False, False)

            rebuildPicturePage(-1, True)
        End If
    End Sub

    Private Sub cmboOptionLeftClick_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionLeftClick.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            ' The mouse-button options are stored as the combo's index, which
            ' doInitEZFPPlayerMouseButtons turns back into a selection.
            setConfigValueByParam("ezfpleftclick", CStr(cmboOptionLeftClick.SelectedIndex), Nothing, False, False)
        End If
    End Sub

    Private Sub cmboOptionRightClick_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionRightClick.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfprightclick", CStr(cmboOptionRightClick.SelectedIndex), Nothing, False, False)
        End If
    End Sub

    Private Sub cmboOptionMiddleClick_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionMiddleClick.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfpmiddleclick", CStr(cmboOptionMiddleClick.SelectedIndex), Nothing, False, False)
        End If
    End Sub

    Private Sub cmboOptionMouseWheel_MouseEnter(sender As System.Object, e As System.EventArgs) Handles cmboOptionMouseWheel.MouseEnter
        'show tooltip
        doShowMouseWheelToolTip(cmboOptionMouseWheel.SelectedIndex)
    End Sub

    Private Sub cmboOptionMouseWheel_MouseLeave(sender As System.Object, e As System.EventArgs) Handles cmboOptionMouseWheel.MouseLeave
        ' 99 is simply a value outside the Select cases, so it falls to Case Else and hides the
        ' tooltip.
        doShowMouseWheelToolTip(99)
    End Sub

    Private Sub doShowMouseWheelToolTip(ByVal idx As Integer)
        'show tooltip
        Select Case idx
            ' Only index 3 has an explanatory tooltip; every other index hides it.
            Case 3  'mousewheel
                ' The tooltip is suppressed while the form is hidden.
                If Me.Visible Then
                    doGlobalShowEZFPTooltip(Me, "Mousewheel controls both Rewind/Fast Forward and Volume~- Move mouse to the left side of the player to control Rewind/Fast Forward~- Move mouse to the right side of the player to control the Volume", False, 6, True, 0, Nothing)
                End If
            Case Else
                doGlobalHideEZFPTooltip()
        End Select
    End Sub

    Private Sub cmboOptionMouseWheel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionMouseWheel.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfpwheelposition", CStr(cmboOptionMouseWheel.SelectedIndex), Nothing, False, False)

            ' Called again so the tooltip appears or hides at once when the selection changes
            ' under the mouse.
            doShowMouseWheelToolTip(cmboOptionMouseWheel.SelectedIndex)
        End If
    End Sub

    Private Sub cmboOptionX1Click_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionX1Click.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfpx1click", CStr(cmboOptionX1Click.SelectedIndex), Nothing, False, False)
        End If
    End Sub

    Private Sub cmboOptionX2Click_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboOptionX2Click.SelectedIndexChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("ezfpx2click", CStr(cmboOptionX2Click.SelectedIndex), Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Maps a config key, compared in lower case, to its combo and restores the stored index. An
    ''' empty value selects index 0, an unknown key does nothing, and a non-numeric or out-of-range
    ''' value throws.
    ''' </summary>
    Private Sub doInitEZFPPlayerMouseButtons(ByVal param As String, ByVal value As String)
        Dim cControl As ComboBox
        Select Case LCase(param)
            Case "ezfpleftclick"
                cControl = cmboOptionLeftClick
            Case "ezfprightclick"
                cControl = cmboOptionRightClick
            Case "ezfpmiddleclick"
                cControl = cmboOptionMiddleClick
            Case "ezfpwheelposition"
                cControl = cmboOptionMouseWheel
            Case "ezfpx1click"
                cControl = cmboOptionX1Click
            Case "ezfpx2click"
                cControl = cmboOptionX2Click
            Case Else
                cControl = Nothing
        End Select

        If Not IsNothing(cControl) Then
            Select Case value
                Case ""
                    ' Setting SelectedIndex raises SelectedIndexChanged when the index changes, so
                    ' the config is written back unless bypassUpdateConfig is set while this runs.
                    cControl.SelectedIndex = 0
                Case Else
                    cControl.SelectedIndex = CType(value, Integer)
            End Select
        End If
    End Sub

    Private Sub lstvPlugins_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstvPlugins.SelectedIndexChanged

    End Sub

    Private Sub cbSetDefaultCustomPlayer_Click(sender As System.Object, e As System.EventArgs) Handles cbSetDefaultCustomPlayer.Click
        ' Clicks are ignored while the list is loading or when nothing is selected.
        If Not lstvCustomMediaPlayer.IsLoadingItems Then
            If lstvCustomMediaPlayer.SelectedItems.Count > 0 Then
                With lstvCustomMediaPlayer.SelectedItems(0)
                    ' The second column of the selected row is what identifies the player to
                    ' doUserSelectCustomMediaPlayer.
                    doUserSelectCustomMediaPlayer(lstvCustomMediaPlayer.Items(.Index).SubItems(1).Text)

                    'ensure player stays selected
                    lstvCustomMediaPlayer.Items(.Index).Selected = True
                End With
            End If
        End If
    End Sub

    Public Sub doToggleSelectVideoFolder(ByVal nodeText As String, ByVal checked As Boolean, ByVal haschildren As Boolean, ByVal extraclasses As String)
        ' A node whose classes include ezfpcustomcategory is a category and is looked up by name;
        ' any other node is a folder path.
        Dim isCategory As Boolean = If(extraclasses.Contains("ezfpcustomcategory"), True, False)

        If Not isCategory Then
            ' Folder paths get a trailing slash so they match the stored form and, for the LIKE
            ' search, a prefix such as C:\Videos\ does not also match C:\Videos2\.
            nodeText = addSlash(nodeText)
        End If

        Try
            Using con As New SqlCeConnection()
                ' The SQL CE connection reuses the store connection string behind the Entity
                ' Framework connection db.
                con.ConnectionString = DirectCast(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using cmd As New SqlCeCommand()
                    cmd.Connection = con
                    cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                    If isCategory Then
                        ' Category nodes select every path row assigned to that category id.
                        Dim catid As Integer = getCategoryIdByName(nodeText, 0)
                        cmd.CommandText = "SELECT * FROM paths WHERE mtype = @mtype AND categoryid = @categoryid"
                        cmd.Parameters.Add("@categoryid", SqlDbType.Int).Value = catid
                    Else
                        If haschildren Then
                            ' For a node with children the trailing % matches the folder and every
                            ' path below it, so the whole branch is toggled; a leaf node uses an
                            ' exact match.
                            cmd.CommandText = "SELECT * FROM paths WHERE mtype = @mtype AND path like @path"
                            cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = nodeText & "%"
                        Else
                            cmd.CommandText = "SELECT * FROM paths WHERE mtype = @mtype AND path = @path"
                            cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = nodeText
                        End If
                    End If

                    con.Open()

                    ' A scrollable, updatable result set lets each row's refresh flag be changed
                    ' in place while reading.
                    Using myerset As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Scrollable Or ResultSetOptions.Updatable)
                        If myerset.HasRows Then
                            While myerset.Read
                                myerset.SetValue(myerset.GetOrdinal("refresh"), checked)
                                ' Each row is written as it is read and no transaction wraps the
                                ' loop, so rows updated before an exception keep their new value.
                                myerset.Update()

                                Dim p As String = stripCharacters(CStr(myerset.Item("path")))
                                ' Mirrors each changed row in the tree page so the checkboxes stay
                                ' in step with the database.
                                execJSScript(Me.wbSettingsFolderVids, "toggleNodeSelected('" & p & "', " & If(checked, "true", "false") & ", true);", False)
                            End While
                        End If
                        myerset.Close()
                    End Using
                End Using

                con.Close()
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' These public members pass their arguments unchanged to the matching members of frmMain.
    ''' </summary>
    Public Sub doFolderNodeSubfolders()
        frmMain.doFolderNodeSubfolders()
    End Sub

    Public Sub doFolderVidExpanded(ByVal activeNode As String, ByVal mtype As Integer, Optional ByVal category As String = "")
        frmMain.doFolderVidExpanded(activeNode, mtype, category)
    End Sub

    Public Sub doFolderPicExpanded(ByVal activeNode As String, ByVal mtype As Integer, Optional ByVal category As String = "")
        frmMain.doFolderPicExpanded(activeNode, mtype, category)
    End Sub

    Public Sub doUpdateFolderSelected(ByVal activeNode As String, ByVal isselected As Boolean, ByVal extraclasses As String, ByVal haschildren As Boolean, ByVal rootnode As String, ByVal eventtype As String, ByVal key As String)
        frmMain.doUpdateFolderSelected(activeNode, isselected, extraclasses, haschildren, rootnode, eventtype, key)
    End Sub

    Public Sub doOpenFolderNodeInExplorer(ByVal foldernode As String)
        frmMain.doOpenFolderNodeInExplorer(foldernode)
    End Sub

    Public Sub debugWeb(ByVal params As String)
        frmMain.debugWeb(params)
    End Sub

    Private Sub wbSettingsFolderVids_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbSettingsFolderVids.DocumentCompleted
        ' Marks the video folder page as loaded and attaches the mouse-over handling to it.
        bWebVideoFoldersComplete = True

        attachWebBrowserMouseOverEvent(Me, wbSettingsFolderVids)

        DoEvents(False)
    End Sub

    Private Sub wbSettingsFolderPics_DocumentCompleted(sender As System.Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbSettingsFolderPics.DocumentCompleted
        bWebImageFoldersComplete = True

        attachWebBrowserMouseOverEvent(Me, wbSettingsFolderPics)

        DoEvents(False)
    End Sub

    Private Sub cbExpandAllVideoNodes_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbExpandAllVideoNodes.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The flag is set before the expand call runs on the video tree.
            execJSScript(Me.wbSettingsFolderVids, "ezfp_expandshowsall = true; expandcollapseAllNodes(true);", False)
        End If
    End Sub

    Private Sub cbCollapseAllVideoNodes_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbCollapseAllVideoNodes.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Collapses every node except the one keyed ezfpvideocategories, which keeps its
            ' current state.
            execJSScript(Me.wbSettingsFolderVids, "$('#tree').fancytree('getRootNode').visit(function(node){if(node.key !== 'ezfpvideocategories'){node.setExpanded(false);}});", False)
        End If
    End Sub

    ''' <summary>
    ''' Both helpers run the same removeActiveNode(true) script, one on the video tree page and one
    ''' on the picture tree page.
    ''' </summary>
    Private Sub removeActiveVideoNode()
        execJSScript(Me.wbSettingsFolderVids, "removeActiveNode(true);", False)
    End Sub

    Private Sub removeActiveImageNode()
        execJSScript(Me.wbSettingsFolderPics, "removeActiveNode(true);", False)
    End Sub
End Class
