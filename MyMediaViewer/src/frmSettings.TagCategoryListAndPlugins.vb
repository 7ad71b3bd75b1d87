' Backs part of a settings form: a tag category list, several settings controls, tab-change
' handling and a generated plugins page. Category rows are built by doAddListViewTagCategory with
' video, image and cast checkbox columns in that order, and lstvTagCategories_MouseClick relies on
' that order when it toggles a box and rebuilds the colon-joined cast list. Most control handlers
' save their value with setConfigValueByParam, and several skip the save while bypassUpdateConfig
' is set. Selecting a tab refreshes only that tab's content. The plugins page is written as HTML
' to a temp file and shown in wbPlugins, and its script calls back through window.external into
' doPluginCommand and setTMDbLanguage, which in turn rebuild the page or save the choice.
Imports System.ComponentModel
Imports System.IO.Directory
Imports System.Runtime.InteropServices
Imports System.Text
Imports HtmlAgilityPack
Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' The picture box's Tag holds the file path of the shown tag image; the preview opens only
    ''' when that path is set and the file exists, and any exception is swallowed so a bad path does
    ''' nothing.
    ''' </summary>
    Private Sub picTagImage_Click(sender As Object, e As System.EventArgs) Handles picTagImage.Click
        Try
            ' PREVIEW PICTURE ON CLICK
            If picTagImage.Tag <> "" Then
                ' IF THE TAG IMAGE HAS AN ACTUAL SOURCE, CONTINUE
                If IO.File.Exists(picTagImage.Tag) Then
                    doShowMaxMediaImage("", picTagImage.Tag, False)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Handles clicks on the checkbox cells of a category row: it hit-tests the click, toggles the
    ''' matching assignment, and for the cast column rewrites the stored cast category list.
    ''' </summary>
    Private Sub lstvTagCategories_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstvTagCategories.MouseClick
        Dim hit As ListViewHitTestInfo = lstvTagCategories.HitTest(e.X, e.Y)
        Dim category As String = hit.Item.Text
        Dim updateCastTags As Boolean = False
        ' The recent-tags row is not editable; its display text is the constant with the angle
        ' brackets stripped, so the comparison strips them too.
        If Not category.Equals(EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "")) Then
            ' Only a square of IconSize, centered in the cell, counts as the checkbox. For
            ' example, a cell 60 wide with IconSize 16 moves X right by (60 - 16) / 2 = 22 and
            ' narrows the width to 16.
            Dim checkBoxRect As Rectangle = hit.SubItem.Bounds
            ' CHECKBOX
            checkBoxRect.X += CInt((checkBoxRect.Width - lstvTagCategories.IconSize) / 2)
            checkBoxRect.Width = lstvTagCategories.IconSize
            checkBoxRect.Y += CInt((checkBoxRect.Height - lstvTagCategories.IconSize) / 2)
            checkBoxRect.Height = lstvTagCategories.IconSize
            'If checkboxrect contains mouse hit location, TOGGLE THE APPROPRIATE ASSIGNMENT
            If checkBoxRect.Contains(e.X, e.Y) Then
                Select Case hit.SubItem.Name
                    Case "video"
                        ToggleTagCategoryAssignment("M", CBool(If(CType(hit.SubItem, EZFP_ListviewSubitem).Checked, 0, 1)), category)
                    Case "image"
                        ToggleTagCategoryAssignment("P", CBool(If(CType(hit.SubItem, EZFP_ListviewSubitem).Checked, 0, 1)), category)
                    Case "cast"
                        ' The uncategorized row has no cast box to toggle, so the handler leaves
                        ' before flipping anything.
                        If Not category.Equals(EZFP_UNCATEGORIZED_TAGS.Replace("<", "").Replace(">", "")) Then
                            updateCastTags = True
                        Else
                            ' SKIP TOGGLING FOR UNCATEGORIZED
                            Exit Sub
                        End If
                    ' Clicks on the name column or any unnamed subitem fall through here and
                    ' change nothing.
                    Case Else
                        Exit Sub
                End Select
                CType(hit.SubItem, EZFP_ListviewSubitem).Checked = Not (CType(hit.SubItem, EZFP_ListviewSubitem).Checked)
                lstvTagCategories.Refresh()
                If category.Equals(EZFP_UNCATEGORIZED_TAGS) Then
                    loadUncategorizedTags(False, False)
                End If
            End If
            ' The cast list is rebuilt from every row, not patched for the clicked row, so it
            ' always matches the boxes on screen.
            If updateCastTags Then
                g_tagcategorycast = ""
                For Each lvItem As ListViewItem In lstvTagCategories.Items
                    ' SubItems(3) is the cast column because doAddListViewTagCategory adds video,
                    ' image and cast after the item text at index 0.
                    If CType(lvItem.SubItems(3), EZFP_ListviewSubitem).Checked Then
                        If g_tagcategorycast.Length > 0 Then
                            g_tagcategorycast &= ":"
                        End If
                        ' Names are lowercased and joined with colons. For example, checked rows
                        ' "Actors" and "Bands" give "actors:bands", the form that the Contains
                        ' test in doAddListViewTagCategory expects.
                        g_tagcategorycast &= LCase(lvItem.Text)
                    End If
                Next
                setConfigValueByParam("tagcategorycast", g_tagcategorycast, Nothing, False, False)
                ' The cast list is saved either way, but the search criteria are only flagged for
                ' refresh when config updates are not being bypassed.
                If Not bypassUpdateConfig Then
                    bUpdateSearchCriteria = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the selected category's values and enables the image download button only when the
    ''' category equals one of the three categories returned by the getter calls.
    ''' </summary>
    Private Sub lstvTagCategories_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstvTagCategories.SelectedIndexChanged
        If lstvTagCategories.SelectedItems.Count > 0 Then
            ' SHOW CATEGORY VALUES, ENABLE/DISABLE DOWNLOAD BUTTON
            doShowTagCategoryValues(lstvTagCategories.SelectedItems(0).Text)
            Select Case lstvTagCategories.SelectedItems(0).Text
                Case getActorCategory(), getActressCategory(), getAdultPerformerTagCategory()
                    cbDownloadTagCategoryImages.Enabled = True
                Case Else
                    cbDownloadTagCategoryImages.Enabled = False
            End Select
        End If
    End Sub

    Private Sub cbDownloadTagCategoryImages_Click(sender As Object, e As System.EventArgs) Handles cbDownloadTagCategoryImages.Click
        If lstvTagCategories.SelectedItems.Count > 0 Then
            doPromptToDownloadCastImage(lstvTagCategories.SelectedItems(0).Text)
        End If
    End Sub
    ''' <summary>
    ''' Appends one category row whose subitems are always added in the order video, image, cast;
    ''' other handlers address the cast box by index, so this order must not change. Any exception
    ''' is swallowed, which can leave a row with fewer subitems.
    ''' </summary>
    Public Sub doAddListViewTagCategory(ByVal category As String, ByVal assignToVideos As Boolean, ByVal assignToImages As Boolean)
        Try
            ' ADD CATEGORY ROW
            Dim newLvItem As ListViewItem = lstvTagCategories.Items.Add(category)
            ' Turning off the item style lets each subitem keep its own appearance instead of
            ' copying the row's.
            newLvItem.UseItemStyleForSubItems = False

            ' VIDEO CHECKBOX
            Dim checkboxSubItem1 As New EZFP_ListviewSubitem
            checkboxSubItem1.IsCheckbox = True
            If assignToVideos Then
                checkboxSubItem1.Checked = True
            End If
            checkboxSubItem1.Name = "video"
            checkboxSubItem1.Text = ""
            newLvItem.SubItems.Add(checkboxSubItem1)

            ' IMAGE CHECKBOX
            Dim checkboxSubItem2 As New EZFP_ListviewSubitem
            checkboxSubItem2.IsCheckbox = True
            If assignToImages Then
                checkboxSubItem2.Checked = True
            End If
            checkboxSubItem2.Name = "image"
            checkboxSubItem2.Text = ""
            newLvItem.SubItems.Add(checkboxSubItem2)

            ' CAST CHECKBOX
            Dim checkboxSubItem3 As New EZFP_ListviewSubitem
            checkboxSubItem3.IsCheckbox = True
            ' This is a case-insensitive test against the colon-joined cast list, so the name
            ' has to match one whole entry in it.
            If (":" & LCase(getConfigValueByParam("tagcategorycast")) & ":").Contains(":" & LCase(category) & ":") Then
                checkboxSubItem3.Checked = True
            End If
            checkboxSubItem3.Name = "cast"
            checkboxSubItem3.Text = ""
            newLvItem.SubItems.Add(checkboxSubItem3)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' These two caching options are saved and copied straight onto the live display objects, so
    ''' the change applies without reloading.
    ''' </summary>
    Private Sub chkVideoPageCaching_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVideoPageCaching.CheckedChanged
        setConfigValueByParam("videopagecaching", chkVideoPageCaching.Checked, Nothing, False, False)
        g_videoDisplayObject.chkVideoPageCaching = chkVideoPageCaching.Checked
    End Sub

    Private Sub chkImagePageCaching_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImagePageCaching.CheckedChanged
        setConfigValueByParam("imagepagecaching", chkImagePageCaching.Checked, Nothing, False, False)
        g_imageDisplayObject.chkImagePageCaching = chkImagePageCaching.Checked
    End Sub

    ''' <summary>
    ''' The setting is copied to g_ImageArchiveTools first and the saved value is read back from it,
    ''' so the config and the in-memory setting stay equal.
    ''' </summary>
    Private Sub chkImageArchiveCreateFolder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImageArchiveCreateFolder.CheckedChanged
        If Not bypassUpdateConfig Then
            g_ImageArchiveTools.CreateImageArchiveFolder = chkImageArchiveCreateFolder.Checked
            setConfigValueByParam("imagearchivecreatefolder", g_ImageArchiveTools.CreateImageArchiveFolder, Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all four archive mode buttons. CheckedChanged fires on the button being
    ''' cleared as well as the one being set, so only the newly checked button saves; its Tag
    ''' carries the setting value.
    ''' </summary>
    Private Sub rbImageArchive_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbImageArchive2.CheckedChanged, rbImageArchive3.CheckedChanged, rbImageArchive1.CheckedChanged, rbImageArchive4.CheckedChanged
        If Not bypassUpdateConfig Then
            Dim rbArchiveMode As RadioButton = sender
            If rbArchiveMode.Checked Then
                g_ImageArchiveTools.ImageArchiveSetting = rbArchiveMode.Tag
                setConfigValueByParam("imagearchivesetting", g_ImageArchiveTools.ImageArchiveSetting, Nothing, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs doInvalidFormSettingsFix only after the user answers Yes, then confirms completion.
    ''' </summary>
    Private Sub cbFormSettingsFix_Click(sender As System.Object, e As System.EventArgs) Handles cbFormSettingsFix.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Run the Window settings fix?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "",
                                            False, False, Nothing, 0, "", False, 0, False, 0, Nothing,
                                            False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            doInvalidFormSettingsFix()
            frmEZFPMessageBox.showEZFPMsgBox("Done!", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "",
                                             False, False, Nothing, 0, "", False, 0, False, 0, Nothing,
                                             False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub chkMouseOverHeaderMenus_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkMouseOverHeaderMenus.CheckedChanged
    End Sub

    ''' <summary>
    ''' VisibleChanged fires on both showing and hiding, so doFadeOutForm is called with True each
    ''' time.
    ''' </summary>
    Private Sub frmSettings_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub


    ''' <summary>
    ''' Each delete button passes a fixed cache number, its button number plus four: 1→5, 2→6, 3→7,
    ''' 6→10, 7→11.
    ''' </summary>
    Private Sub cbDeleteVideoCache1_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteVideoCache1.Click
        deleteThumbnailcache(5)
    End Sub

    Private Sub cbDeleteVideoCache7_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteVideoCache7.Click
        deleteThumbnailcache(11)
    End Sub

    Private Sub cbDeleteVideoCache6_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteVideoCache6.Click
        deleteThumbnailcache(10)
    End Sub

    Private Sub cbDeleteVideoCache2_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteVideoCache2.Click
        deleteThumbnailcache(6)
    End Sub

    Private Sub cbDeleteVideoCache3_Click(sender As System.Object, e As System.EventArgs) Handles cbDeleteVideoCache3.Click
        deleteThumbnailcache(7)
    End Sub
    ''' <summary>
    ''' Hides the busy indicators once the background cache count finishes, whether or not it
    ''' succeeded.
    ''' </summary>
    Private Sub bgwImageCacheCount_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImageCacheCount.RunWorkerCompleted
        picCacheCountProcessing.Visible = False
        lblCacheCountProcessing.Visible = False
    End Sub
    ''' <summary>
    ''' Both scroll reset combos go through the same validate-and-save helper, each with its own
    ''' config key.
    ''' </summary>
    Private Sub cmboVideoScrollReset_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboVideoScrollReset.SelectedIndexChanged
        validateCmboUpdateConfig(cmboVideoScrollReset, "videoscrollreset")
    End Sub

    Private Sub cmboImageScrollReset_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmboImageScrollReset.SelectedIndexChanged
        validateCmboUpdateConfig(cmboImageScrollReset, "imagescrollreset")
    End Sub


    Private Sub TabControl1_Selected(sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        doTabSelected()
    End Sub
    ''' <summary>
    ''' Tabs are matched by position, not by name, so reordering the tab pages changes which refresh
    ''' runs; the other indexes do nothing.
    ''' </summary>
    Private Sub doTabSelected()
        Select Case TabControl1.SelectedIndex
            Case 0 'VIDEO SETTINGS NAVIGATION
                wbSettingsFolderVids.doSetMyWebZoom()
            Case 1 ' MEDIA PLAYER
                AutoResizeListView(lstvCustomMediaPlayer)
            Case 2 'IMAGE SETTINGS NAVIGATION
                wbSettingsFolderPics.doSetMyWebZoom()
            Case 7 'DISPLAY > COLORS > EZFP COLORS
                buildEZFPColorPicker(False, False)
            Case 8 ' DISPLAY > FONTS 
                doBuildFontWebPage()
            Case 9
                doGetSystemStats()
            Case 10
                calculateImageThumbCacheSize(0)
            Case 4 ' TAGS > CATEGORIES
                AutoResizeListView(lstvTagCategories)
            Case 11 'PLUGINS
                doBuildPluginsWebPage()
            Case 13 'FOLDER MAINTENANCE > FOLDERS
                doRefreshFolderMaintenanceFolders()
            ' The inner page is removed on the first selection of this tab; later selections find
            ' no match, and the loop exits as soon as it removes the page.
            Case 14 ' EXTERNAL APPS
                'REMOVE TABPAGE
                For Each tp As TabPage In TabControl7.TabPages
                    If tp.Name.Equals("TabPage25") Then
                        TabControl7.TabPages.Remove(tp)
                        Exit For
                    End If
                Next
                setCurrentDPIScaling()
        End Select
    End Sub
    ''' <summary>
    ''' Builds the plugins page: a shared header, a local style block, one block per plugin, then a
    ''' script that sends install clicks to the host. The result is written to plugins.htm in the
    ''' local temp folder and loaded into wbPlugins, so each call replaces the previous page.
    ''' </summary>
    Private Sub doBuildPluginsWebPage()
        exportWizardPluginIcons()
        Dim html As New StringBuilder
        Dim INSTALLED_MSG As String = "<span class=""plugin-status"">(installed)</span>"
        html.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", False, "maincontainer", False, 1, False, 0,
                                                    False, False, False, False, False, False, False, True, False, True,
                                                    False, False, False, False, False, True))
        html.Append("<style>")
        html.Append(" .plugin-icon{ ")
        html.Append("     border: 0px; ")
        html.Append("     width: 48px; ")
        html.Append("     height: 48px; ")
        html.Append("     margin-right: 10px; ")
        html.Append(" } ")
        html.Append(" .plugin-container{ ")
        html.Append("     margin:10px 0px 0px 40px;")
        html.Append("     width:90%;")
        html.Append(" } ")
        html.Append(" .plugin-row{ ")
        html.Append("     margin-bottom:20px;")
        html.Append(" } ")
        html.Append(" .plugin-row-detail{ ")
        html.Append("     margin-bottom:10px;")
        html.Append(" } ")
        html.Append(" .plugin-name{ ")
        html.Append("     font-size:18px;")
        html.Append("     font-weight:600;")
        html.Append(" } ")
        html.Append(" .plugin-status{ ")
        html.Append("     font-size:14px;")
        html.Append("     font-weight:500;")
        html.Append("     font-style:italic;")
        html.Append("     margin-left:10px;")
        html.Append(" } ")
        html.Append(" .btn-default { ")
        html.Append("     color:#333333;")
        html.Append("     background-color:#F0F0F0;")
        html.Append("     border-color:#DEDEDE;")
        html.Append(" } ")
        html.Append(" .btn-default:active, .btn-default.active { ")
        html.Append("     color:#333333;")
        html.Append("     background-color:#F0F0F0;")
        html.Append("     border-color:#DEDEDE;")
        html.Append(" } ")
        html.Append(" .btn-default:active:hover, .btn-default.active:hover, .btn-default:active:focus, .btn-default.active:focus, .btn-default:active.focus { ")
        html.Append("     color:#333333;")
        html.Append("     background-color:#F0F0F0;")
        html.Append("     border-color:#DEDEDE;")
        html.Append(" } ")
        html.Append("</style>")
        html.Append("</head><body>")
        html.Append("<div class='container-flex plugin-container'>")
        ' Each plugin's text entry holds "name::::description"; index 0 of the split is the title
        ' and index 1 the description.
        For pluginIdx As Integer = 0 To 3
            html.Append("<div class=""row plugin-row"">")
            html.Append("<div class=""col-xs-12"">")

            html.Append("<div class=""row plugin-row-detail"">")
            html.Append("<div class=""col-xs-8"">")
            html.Append("<div class=""plugin-name"">" & addPluginIcon(pluginIdx) & Split(EZFP_PLUGIN_TEXT(pluginIdx), "::::")(0))
            ' Entries 0 and 1 are always marked installed; entries 2 and 3 are marked only when
            ' their existence check passes.
            Select Case pluginIdx
                Case 0, 1
                    html.Append(INSTALLED_MSG)
                Case 2
                    If doesKLitePluginExist() Then
                        html.Append(INSTALLED_MSG)
                    End If
                Case 3
                    If doesAdultPluginExist() Then
                        html.Append(INSTALLED_MSG)
                    End If
            End Select
            html.Append("</div>")
            html.Append("</div>")
            html.Append("</div>")

            html.Append("<div class=""row plugin-row-detail"">")
            html.Append("<div class=""col-xs-8"">")
            html.Append("<div class=""plugin-description"">")
            ' Line breaks in the description are changed to <br> so they survive in the HTML.
            html.Append(Split(EZFP_PLUGIN_TEXT(pluginIdx), "::::")(1).Replace(vbCrLf, "<br>"))
            html.Append("</div>")
            html.Append("</div>")
            html.Append("</div>")

            html.Append("<div class=""row plugin-row-detail"" style=""margin-top:20px; margin-bottom:20px;"">")
            html.Append("<div class=""col-xs-8"">")

            ' Entry 1 gets a language dropdown, and entries 2 and 3 get an install button only
            ' while they are missing; data-cmd carries the plugin index back to doPluginCommand.
            Select Case pluginIdx
                Case 1
                    html.Append("<div class=""ezfp-filter-options"" style=""width:160px;"">")
                    html.Append("<label style=""display:block !important;"" class=""ezfp-edit-label"" for=""tmdb-language"">Language</label>")
                    html.Append("<div id=""tmdb-language"">")
                    html.Append("</div>")
                    html.Append("</div>")
                    html.Append("<script type='text/javascript'>")
                    html.Append("$(document).ready(function() { ")
                    html.Append("var ddData = [ ")
                    ' The first dropdown entry is the system choice and is labeled with the
                    ' current culture name; each language at langIdx follows at list position
                    ' langIdx + 1. For example, langIdx 2 sits at position 3 with value 4.
                    html.Append("{ text: """ & "System (" & Threading.Thread.CurrentThread.CurrentCulture.Name & ")"", value: 1, tooltip:"""" }")
                    For langIdx As Integer = 0 To EZFP_LANGUAGES.Length - 1
                        html.Append(", ")
                        html.Append("{ text: """ & EZFP_LANGUAGES(langIdx) & """, value: " & langIdx + 2 & ", tooltip:"""" }")
                    Next
                    html.Append("]; ")
                    ' defaultSelectedIndex comes from getTMDbLanguageIdx, which uses the same
                    ' numbering, and onSelected passes the selected position back to
                    ' setTMDbLanguage.
                    html.Append("$(""#tmdb-language"").ddslick({data: ddData, defaultSelectedIndex:" & getTMDbLanguageIdx() & ", background:'#fff', width:'100%', selectText: '&nbsp;'")
                    html.Append(",onSelected: function(ddData){window.external.setTMDbLanguage(ddData.selectedIndex);}")
                    html.Append("}); ")
                    html.Append("}); ")
                    html.Append("</script>")
                Case 2
                    If Not doesKLitePluginExist() Then
                        html.Append("<button data-cmd='" & pluginIdx & "' class=""btn btn-default btn-install-plugin"">install plugin</button>")
                    End If
                Case 3
                    If Not doesAdultPluginExist() Then
                        html.Append("<button data-cmd='" & pluginIdx & "' class=""btn btn-default btn-install-plugin"">install plugin</button>")
                    End If
            End Select

            html.Append("</div>")
            html.Append("</div>")
            html.Append("</div>")
            html.Append("</div>")
        Next
        html.Append("</div>")
        html.Append("<script type='text/javascript'>")
        html.Append("jQuery(document).ready(function($){ ")
        ' The click handler is attached to the body and filtered by class, so it covers every
        ' install button in the page.
        html.Append("  $('body').on('click', '.btn-install-plugin', function(){ ")
        html.Append("      window.external.doPluginCommand(parseInt($(this).attr('data-cmd')));")
        html.Append("  }); ")
        html.Append("});")
        html.Append("</script>")
        html.Append("</body></html>")
        QuickWriteFile(LocalAppDataTempFolder & "\plugins.htm", html.ToString, False, False)
        wbPlugins.Navigate(LocalAppDataTempFolder & "\plugins.htm")
        html = Nothing
    End Sub
    ''' <summary>
    ''' Turns the stored tmdb_language value into a dropdown position: empty or "SYSTEM" gives 0, a
    ''' case-sensitive exact match gives langIdx + 1, and an unknown value also falls back to 0.
    ''' </summary>
    Private Function getTMDbLanguageIdx() As Integer
        getTMDbLanguageIdx = 0
        Dim tmdbLanguage As String = getConfigValueByParam("tmdb_language")
        Select Case tmdbLanguage
            Case "", "SYSTEM"
                getTMDbLanguageIdx = 0
            Case Else
                For langIdx As Integer = 0 To EZFP_LANGUAGES.Length - 1
                    If tmdbLanguage.Equals(EZFP_LANGUAGES(langIdx)) Then
                        getTMDbLanguageIdx = langIdx + 1
                        Exit For
                    End If
                Next
        End Select
    End Function
    ''' <summary>
    ''' Position 0 stores "SYSTEM" in the config, but the in-memory language becomes the current
    ''' culture name. For example, position 3 stores and uses EZFP_LANGUAGES(2).
    ''' </summary>
    Public Sub setTMDbLanguage(idx As Integer)
        setConfigValueByParam("tmdb_language", If(idx = 0, "SYSTEM", EZFP_LANGUAGES(idx - 1)), Nothing, False, False)
        EZFP_TMDB_LANGUAGE = If(idx = 0, Threading.Thread.CurrentThread.CurrentCulture.Name, EZFP_LANGUAGES(idx - 1))
    End Sub

    ''' <summary>
    ''' Asks the user, runs the install for plugin index 2 or 3, and reports the result. Any other
    ''' index leaves installResult False and shows the failure message.
    ''' </summary>
    Public Sub doPluginCommand(cmd As Integer)
        Dim installResult As Boolean = False
        Dim pluginName As String = Split(EZFP_PLUGIN_TEXT(cmd), "::::")(0)
        If frmEZFPMessageBox.showEZFPMsgBox("Install the <b>" & pluginName & "</b> plugin?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "",
                                            False, False, Nothing, 0, "", True, 0, False, 0, Nothing,
                                            False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            frmMain.displayStatus("Installing the " & pluginName & " plugin...", False, -1, False)
            ' Status updates are bypassed only while the install runs; the flag is cleared and the
            ' status line emptied before any result is shown.
            g_bypassStatusUpdate = True
            Select Case cmd
                Case 2
                    If doValidateKLitePlugin(True, False) Then
                        installResult = True
                        ' After a successful install, these two player radio buttons are selected,
                        ' and their own handlers run as a result.
                        rbMoviePlayerWMP.Checked = True
                        rbEZFPMediaPlayer2.Checked = True
                    End If
                Case 3
                    ' The tag preset import is not checked, so this case always reports success.
                    doImportTagPreset("Adult", True, True, False, False, "", False)
                    installResult = True
            End Select
            g_bypassStatusUpdate = False
            frmMain.displayStatus("", False, -1, False)

            If installResult Then
                frmEZFPMessageBox.showEZFPMsgBox("<b>" & pluginName & "</b> plugin has been installed", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "",
                                                 False, False, Nothing, 0, "", True, 0, False, 0, Nothing,
                                                 False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Else
                frmEZFPMessageBox.showEZFPMsgBox("Unable to install <b>" & pluginName & "</b> plugin", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "",
                                                 False, False, Nothing, 0, "", True, 0, False, 0, Nothing,
                                                 False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If

            ' The page is rebuilt only after a confirmed install, so the installed label and
            ' install button reflect the new state.
            doBuildPluginsWebPage()
        End If
    End Sub
End Class
