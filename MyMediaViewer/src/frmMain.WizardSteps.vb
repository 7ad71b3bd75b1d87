' Builds HTML fragments for the new-user setup wizard's pages and returns them as strings that the
' page inserts. GetWizardStepContent branches on media type (0 for videos, 1 for images) and step
' number: step 1 lists the cached category folders, step 2 renders options, 99 lists plugins
' (videos only), and 3 shows a summary with an import button. Option values are read from the
' settings form's controls, so the wizard always shows the form's current state. Clickable
' elements carry data-wizard and data-idx codes, and switches call
' window.external.doNewUserSetupWizard with a code and a 0/1 flag. GetImportImageArchiveSetting
' supplies the archive choice's caption for the image summary.
Imports System.IO
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen

    ''' <summary>
    ''' Returns an empty string for any type or step with no branch, and for steps 1, 2 and 3 when
    ''' the matching folder list is empty. Step 3 also needs newUserSelectedThumbnailSetup() for
    ''' videos. Nothing is cached between calls, so each call rebuilds the page from the cache and
    ''' the settings form.
    ''' </summary>
    Public Function GetWizardStepContent(_type As Integer, _step As Integer) As String
        Dim sb As New StringBuilder
        ' Running folder number across all categories, incremented only in step 1. There it feeds
        ' each row's data-idx and the "removeN"/"folderN" ids. The summary steps never increment
        ' it, so it stays 0 in their output.
        Dim folderCount As Integer = 0
        ' The [mediatype] placeholder is replaced with "videos" or "images" when the metadata
        ' description is written in the matching step 2.
        Dim moreToolTip = "If your [mediatype] have tags, titles and ratings assigned, turn this option on to import that metadata. This may affect import performance."
        Select Case _type
            Case 0
                ' Read once per call and used twice: as the text box's initial value in step 2 and
                ' as the summary text in step 3, where an empty value is shown as "No".
                Dim existingVideoThumbName = getConfigValueByParam("videxistingthumbname")
                Select Case _step
                    Case 1
                        'videos folders
                        If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 Then
                            ' Iterates the cache's category/list pairs and flattens every folder
                            ' of every category into one numbered list. For example, categories
                            ' holding 2 and 1 folders give data-idx 1, 2 and 3.
                            sb.Append("<div class=""wizard-font6 wizard-final"">Folders:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders"">")
                            For Each tag As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                                For Each f In tag.Value
                                    folderCount += 1
                                    ' The remove icon starts hidden (display:none) next to a
                                    ' visible folder icon with the same number. It carries
                                    ' data-wizard 8 plus the folder's data-idx, which identifies
                                    ' the clicked row. The path is appended as plain text after
                                    ' the icons.
                                    sb.Append("<div class=""ezfp-folder wizard-folder-display"" data-idx=""" & folderCount & """>" & _
                                              "<span data-wizard=""8"" data-idx=""" & folderCount & """ title=""remove folder"" id=""remove" & folderCount & """ style=""display:none; cursor:pointer;"" class=""wizarditem glyphicon glyphicon-remove ezfp-wizard-folder-icon""></span>" & _
                                              "<span style=""display:inline; cursor:pointer;"" id=""folder" & folderCount & """ class=""glyphicon glyphicon-folder-close ezfp-wizard-folder-icon""></span>" & _
                                              f.path & "</div>")
                                Next
                            Next
                            sb.Append("</div>")
                        End If
                    Case 2
                        ' Video options page. It first tries to make real preview images for the
                        ' two layout choices, then renders both choices, the existing-thumbnail
                        ' search box and the metadata switch.
                        If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 Then
                            ' Preview generation is attempted only when the embedded browser
                            ' reports version 10 or later. Otherwise numbered placeholder boxes
                            ' stand in for any scene file not already present.
                            If IEVersion >= 10 Then
                                ' Any exception from preview generation is caught here and
                                ' dropped. The page is still built, and the scene tiles fall back
                                ' to the numbered boxes for whichever file is missing.
                                Try
                                    ' Only missing scene files are generated. Once both scene1.jpg
                                    ' and scene4.jpg exist in the temp folder, later renders of
                                    ' this step skip the slow work entirely.
                                    If Not File.Exists(LocalAppDataTempFolder & "\scene1.jpg") Or Not File.Exists(LocalAppDataTempFolder & "\scene4.jpg") Then
                                        displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
                                        ' The grid controls are overwritten with 1x1 and then 2x2
                                        ' below, so their current values are captured first for
                                        ' the Finally block.
                                        Dim origCol = Convert.ToInt32(frmSettings.txtVidThumbCols.Value)
                                        Dim origRow = Convert.ToInt32(frmSettings.txtVidThumbRows.Value)
                                        Try
                                        Dim testFile As String = ""
                                        ' With a 1x1 grid this produces the single-scene preview.
                                        ' Its return value is kept and handed to the 4-scene call,
                                        ' which receives "" when scene1.jpg already existed.
                                        If Not File.Exists(LocalAppDataTempFolder & "\scene1.jpg") Then
                                            frmSettings.txtVidThumbCols.Value = 1
                                            frmSettings.txtVidThumbRows.Value = 1
                                            testFile = doGenVideoPreviewThumbnail(1, True, "")
                                            ' Both generation calls are checked for the same
                                            ' preview file name. So the 1-scene result must be
                                            ' copied to scene1.jpg before the 2x2 call runs. The
                                            ' surrounding existence check keeps File.Copy from
                                            ' meeting an existing destination.
                                            If File.Exists(LocalAppDataTempFolder & "\video_thumb_preview.jpg") Then
                                                File.Copy(LocalAppDataTempFolder & "\video_thumb_preview.jpg", LocalAppDataTempFolder & "\scene1.jpg")
                                            End If
                                        End If
                                        ' Same pattern with a 2x2 grid, giving the four-scene
                                        ' preview that is copied to scene4.jpg.
                                        If Not File.Exists(LocalAppDataTempFolder & "\scene4.jpg") Then
                                            frmSettings.txtVidThumbCols.Value = 2
                                            frmSettings.txtVidThumbRows.Value = 2
                                            doGenVideoPreviewThumbnail(1, True, testFile)
                                            If File.Exists(LocalAppDataTempFolder & "\video_thumb_preview.jpg") Then
                                                File.Copy(LocalAppDataTempFolder & "\video_thumb_preview.jpg", LocalAppDataTempFolder & "\scene4.jpg")
                                            End If
                                        End If
                                        Finally
                                        ' The saved grid values go back before the page is
                                        ' built, even when preview generation fails.
                                        frmSettings.txtVidThumbCols.Value = origCol
                                        frmSettings.txtVidThumbRows.Value = origRow
                                        ' Clears the wait message shown before generation started.
                                        displayStatus("", False, -1, False)
                                        End Try
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                            exportVidThumbSelectionImages()

                            sb.Append("<div style=""margin-left:4px;"">")

                            'thumbnails setup
                            sb.Append("<div class=""wizard-font1"">Choose a video thumbnail layout</div>")
                            sb.Append("<table style=""margin-top:10px; margin-left:15px;"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                            sb.Append("<tr>")
                            ' data-wizard 4 marks the one-scene choice and 5 the four-scene
                            ' choice. Each tile is highlighted when getVidThumbnailSetup() returns
                            ' 1 or 2 respectively, so at most one tile is highlighted at a time.
                            sb.Append("<td style=""padding-right:15px;"" title=""1 scene for each video thumbnail"" class=""wizarditem"" data-wizard=""4"" data-idx=""0"">")
                            ' The background image names the file without a folder, so it resolves
                            ' relative to the page's own location rather than through
                            ' LocalAppDataTempFolder.
                            If File.Exists(LocalAppDataTempFolder & "\scene1.jpg") Then
                                sb.Append("<div style=""background-image: url('scene1.jpg');"" class=""ezfp-preview-thumb ezfp-div-thumb1 " & If(getVidThumbnailSetup() = 1, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """></div>")
                            Else
                                sb.Append("<div class=""ezfp-div-thumb1 " & If(getVidThumbnailSetup() = 1, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """>1</div>")
                            End If
                            sb.Append("<div class=""ezfp-div-scene wizard-font2"">1 scene</div>")
                            sb.Append("</td>")
                            sb.Append("<td style=""padding-left:15px;"" title=""4 scenes for each video thumbnail"" class=""wizarditem"" data-wizard=""5"" data-idx=""0"">")
                            If File.Exists(LocalAppDataTempFolder & "\scene4.jpg") Then
                                sb.Append("<div style=""background-image: url('scene4.jpg');"" class=""ezfp-preview-thumb ezfp-div-thumb1 " & If(getVidThumbnailSetup() = 2, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """></div>")
                            Else
                                ' Without scene4.jpg, a 2x2 table of boxes numbered 1 to 4 stands
                                ' in for the preview. All four boxes share one highlight state.
                                sb.Append("<table cellspacing=""0"" cellpadding=""0"" border=""0"">")
                                sb.Append("<tr>")
                                sb.Append("<td>")
                                sb.Append("<div class=""ezfp-div-thumb2 " & If(getVidThumbnailSetup() = 2, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """>1</div>")
                                sb.Append("</td>")
                                sb.Append("<td>")
                                sb.Append("<div class=""ezfp-div-thumb2 " & If(getVidThumbnailSetup() = 2, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """>2</div>")
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                sb.Append("<tr>")
                                sb.Append("<td>")
                                sb.Append("<div class=""ezfp-div-thumb2 " & If(getVidThumbnailSetup() = 2, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """>3</div>")
                                sb.Append("</td>")
                                sb.Append("<td>")
                                sb.Append("<div class=""ezfp-div-thumb2 " & If(getVidThumbnailSetup() = 2, "ezfp-div-thumbhighlight", "ezfp-div-thumbnohighlight") & """>4</div>")
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                sb.Append("</table>")
                            End If
                            sb.Append("<div class=""ezfp-div-scene wizard-font2"">4 scenes</div>")
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            sb.Append("</table>")

                            'default thumb
                            sb.Append("<div class=""wizard-font1 wizard-pad"">Search for existing video thumbnails<span class=""wizard-font3"">(optional)</span></div>")
                            sb.Append("<div style=""margin-left:15px;"">")
                            sb.Append("<div class=""wizard-font2 wizard-desc"">")
                            sb.Append("If this thumbnail is found in the folder, it will be used as the video thumbnail, otherwise a new thumbnail will be generated. ")
                            ' Reuses the settings form's explanatory label, with line breaks
                            ' flattened to spaces and the [videoname] placeholder shown in bold.
                            sb.Append(frmSettings.lblExistingVideoThumbnailMessage.Text.Replace(Environment.NewLine, " ").Replace("[videoname]", "<b>[videoname]</b>"))
                            sb.Append("</div>")
                            sb.Append("<div class=""input-group"" style=""width:320px;"">")
                            ' The configured name is written straight into the value attribute, so
                            ' an empty setting leaves the box blank with only the placeholder
                            ' examples visible.
                            sb.Append("  <input type=""text"" value=""" & existingVideoThumbName & """ class=""form-control"" id=""existing-video-thumbnail"" placeholder=""Examples: boxcover.jpg or [videoname].png"">")
                            sb.Append("</div>")
                            sb.Append("</div>")

                            'import metadata
                            sb.Append("<div class=""wizard-font1 wizard-pad"">Import video metadata<span class=""wizard-font3"">(optional)</span></div>")
                            sb.Append("<div style=""margin-left:15px;"">")
                            sb.Append("<div class=""wizard-font2 wizard-desc"">")
                            sb.Append(moreToolTip.Replace("[mediatype]", "videos"))
                            sb.Append("</div>")

                            Dim cntrlID = "ezfp-videooptions2"
                            ' The switch's starting state is passed as "X" for on and an empty
                            ' string for off.
                            Dim initVal = If(frmSettings.chkImportMetadataForVideos.Checked, "X", "")
                            Dim label = "This may affect import performance"
                            ' Code 9 carries the metadata checkbox's current state: 1 when
                            ' checked, 0 when not. The same code 9 is used for the image metadata
                            ' switch.
                            Dim jsFunc = If(frmSettings.chkImportMetadataForVideos.Checked, "window.external.doNewUserSetupWizard(9, 1);", "window.external.doNewUserSetupWizard(9, 0);")
                            createSwitcheryOptionsControl(sb, cntrlID, initVal, label, jsFunc)

                            sb.Append("</div>")

                            sb.Append("</div>")
                        End If
                    ' Plugin page, reached only with type 0. It shows a fixed two-by-two grid of
                    ' the four EZFP_PLUGIN_TEXT entries. Each entry must hold a title and a
                    ' description separated by "::::"; without the separator, the (1) index fails.
                    Case 99
                        sb.Append("<div class=""wizard-font6 wizard-final"">Choose additional plugins to install</div>")
                        sb.Append("<div class=""wizard-font2 wizard-desc"">")
                        sb.Append("These plugins can be installed now or at any time from the Plugins tab in the Settings")
                        sb.Append("</div>")

                        sb.Append("<div class=""row"" style=""margin-top:50px;"">")
                        'column 1
                        sb.Append("<div class=""col-xs-6"">")
                        ' Entries 0 and 1 are always labelled "(installed)", and they never get an
                        ' install switch.
                        sb.Append("<div class=""wizard-font1 wizard-pad1"">" & addPluginIcon(0) & Split(EZFP_PLUGIN_TEXT(0), "::::")(0) & "<span class=""wizard-font3"">(installed)</span></div>")
                        sb.Append("<div style=""margin-left:15px;"">")
                        sb.Append("<div class=""wizard-font2 wizard-desc1"">")
                        sb.Append(Split(EZFP_PLUGIN_TEXT(0), "::::")(1).Replace(Environment.NewLine, "<br>"))
                        sb.Append("</div>")
                        sb.Append("</div>")
                        sb.Append("</div>")

                        'column 2
                        sb.Append("<div class=""col-xs-6"">")
                        sb.Append("<div class=""wizard-font1 wizard-pad1"">" & addPluginIcon(1) & Split(EZFP_PLUGIN_TEXT(1), "::::")(0) & "<span class=""wizard-font3"">(installed)</span></div>")
                        sb.Append("<div style=""margin-left:15px;"">")
                        sb.Append("<div class=""wizard-font2 wizard-desc1"">")
                        sb.Append(Split(EZFP_PLUGIN_TEXT(1), "::::")(1).Replace(Environment.NewLine, "<br>"))
                        sb.Append("</div>")
                        sb.Append("</div>")
                        sb.Append("</div>")
                        sb.Append("</div>")

                        sb.Append("<div class=""row"" style=""margin-top:70px;"">")
                        'column 3
                        sb.Append("<div class=""col-xs-6"">")
                        ' Entry 2's label and switch depend on doesKLitePluginExist(). The switch,
                        ' sending code 13 with the checkbox state, appears only when that check
                        ' returns False.
                        sb.Append("<div class=""wizard-font1 wizard-pad1"">" & addPluginIcon(2) & Split(EZFP_PLUGIN_TEXT(2), "::::")(0) & "<span class=""wizard-font3"">" & If(doesKLitePluginExist(), "(installed)", "(optional)") & "</span></div>")
                        sb.Append("<div style=""margin-left:15px;"">")
                        sb.Append("<div class=""wizard-font2 wizard-desc1"">")
                        sb.Append(Split(EZFP_PLUGIN_TEXT(2), "::::")(1).Replace(Environment.NewLine, "<br>"))
                        sb.Append("</div>")

                        If Not doesKLitePluginExist() Then
                            'install option
                            Dim cntrlID = "ezfp-videooptions4"
                            Dim initVal = If(frmSettings.chkInstallKLite.Checked, "X", "")
                            Dim label = ""
                            Dim jsFunc = If(frmSettings.chkInstallKLite.Checked, "window.external.doNewUserSetupWizard(13, 1);", "window.external.doNewUserSetupWizard(13, 0);")
                            createSwitcheryOptionsControl(sb, cntrlID, initVal, label, jsFunc)
                        End If

                        sb.Append("</div>")
                        sb.Append("</div>")

                        'column 4
                        sb.Append("<div class=""col-xs-6"">")
                        ' Entry 3 follows the same pattern with doesAdultPluginExist() and code
                        ' 12. The check is called twice, once for the label and once for the
                        ' switch.
                        sb.Append("<div class=""wizard-font1 wizard-pad1"">" & addPluginIcon(3) & Split(EZFP_PLUGIN_TEXT(3), "::::")(0) & "<span class=""wizard-font3"">" & If(doesAdultPluginExist(), "(installed)", "(optional)") & "</span></div>")
                        sb.Append("<div style=""margin-left:15px;"">")
                        sb.Append("<div class=""wizard-font2 wizard-desc1"">")
                        sb.Append(Split(EZFP_PLUGIN_TEXT(3), "::::")(1).Replace(Environment.NewLine, "<br>"))
                        sb.Append("</div>")

                        If Not doesAdultPluginExist() Then
                            'install option
                            Dim cntrlID = "ezfp-videooptions3"
                            Dim initVal = If(frmSettings.chkInstallAdultPlugin.Checked, "X", "")
                            Dim label = ""
                            Dim jsFunc = If(frmSettings.chkInstallAdultPlugin.Checked, "window.external.doNewUserSetupWizard(12, 1);", "window.external.doNewUserSetupWizard(12, 0);")
                            createSwitcheryOptionsControl(sb, cntrlID, initVal, label, jsFunc)
                        End If

                        sb.Append("</div>")
                        sb.Append("</div>")
                        sb.Append("</div>")
                    ' Video summary page. And evaluates both operands, so
                    ' newUserSelectedThumbnailSetup() runs even when the folder list is empty.
                    Case 3

                        If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 And newUserSelectedThumbnailSetup() Then
                            'folder setup
                            'videos folder
                            sb.Append("<div class=""wizard-font7 wizard-final-header"">Confirm Options And Import Videos</div>")
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Folders:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            'shows the list of folders that will be imported
                            For Each tag As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
                                For Each f In tag.Value
                                    ' Read-only folder rows: no remove icon and no data
                                    ' attributes. folderCount is not advanced here.
                                    sb.Append("<div class=""wizard-folder-display""><span style=""display:inline;"" id=""folder" & folderCount & """ class=""glyphicon glyphicon-folder-close ezfp-wizard-folder-icon""></span>" & f.path & "</div>")
                                Next
                            Next
                            sb.Append("</div>")

                            'thumbnail layout
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Thumbnail layout:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            ' Layout text: setup 1 reads "1 scene" and setup 2 "4 scenes". Any
                            ' other value multiplies the grid controls, for example 3 columns by 2
                            ' rows gives "6 scenes".
                            sb.Append("<span class=""wizard-font5"">" & If(getVidThumbnailSetup() = 1, "1 scene", If(getVidThumbnailSetup() = 2, "4 scenes", Convert.ToInt32(frmSettings.txtVidThumbCols.Value * frmSettings.txtVidThumbRows.Value) & " scenes")) & "</span>")
                            sb.Append("</div>")

                            'default thumb
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Search for an existing thumbnail:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            ' An empty configured name is reported as "No" rather than an empty
                            ' line.
                            sb.Append("<span class=""wizard-font5"">" & If(existingVideoThumbName = "", "No", existingVideoThumbName) & "</span>")
                            sb.Append("</div>")


                            'import metadata
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Import video metadata:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            ' Summary values are read from the settings checkboxes, the same
                            ' source the step 2 switch used for its starting state.
                            sb.Append("<span class=""wizard-font5"">" & If(frmSettings.chkImportMetadataForVideos.Checked = True, "Yes", "No") & "</span>")
                            sb.Append("</div>")

                            'import additional plugins
                            If My.Settings.ShowWizardPlugins Then
                                ' Shown only when My.Settings.ShowWizardPlugins is on. It lists
                                ' the titles of checked plugins, entry 3 first and then entry 2,
                                ' split by a blank line when both are checked.
                                sb.Append("<div class=""wizard-font6-bold wizard-final"">Install additional plugins:</div>")
                                sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                                sb.Append("<span class=""wizard-font5"">")
                                ' With neither install checkbox checked, the section reads "None"
                                ' instead of listing titles.
                                If frmSettings.chkInstallAdultPlugin.Checked Or frmSettings.chkInstallKLite.Checked Then
                                    If frmSettings.chkInstallAdultPlugin.Checked Then
                                        sb.Append(Split(EZFP_PLUGIN_TEXT(3), "::::")(0))
                                    End If
                                    If frmSettings.chkInstallKLite.Checked Then
                                        If frmSettings.chkInstallAdultPlugin.Checked Then
                                            sb.Append("<br><br>")
                                        End If
                                        sb.Append(Split(EZFP_PLUGIN_TEXT(2), "::::")(0))
                                    End If
                                Else
                                    sb.Append("None")
                                End If
                                sb.Append("</span>")
                                sb.Append("</div>")
                            End If

                            'add import button
                            sb.Append("<button style=""margin-top:15px; color:#ffffff !important; background-color:#1b821b !important; border-color:#13632B !important;"" data-wizard=""3"" data-idx=""0"" class=""btn btn-default wizarditem"" type=""button""><span class=""glyphicon glyphicon-import""></span>Import videos in " & gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count & " folder" & If(gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 1, "s", "") & "</button>")
                        End If
                End Select
            ' Image pages mirror the video ones, with archive options in place of thumbnail layout
            ' and no plugin step.
            Case 1
                Select Case _step
                    Case 1
                        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 0 Then
                            'folder setup
                            'images folder list
                            sb.Append("<div class=""wizard-font6 wizard-final"">Folders:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders"">")
                            For Each tag As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                                For Each f In tag.Value
                                    ' Image folders get the same numbering, icons and data-wizard
                                    ' 8 remove code as video folders.
                                    folderCount += 1
                                    sb.Append("<div class=""ezfp-folder wizard-folder-display"" data-idx=""" & folderCount & """>" & _
                                              "<span data-wizard=""8"" data-idx=""" & folderCount & """ title=""remove folder"" id=""remove" & folderCount & """ style=""display:none; cursor:pointer;"" class=""wizarditem glyphicon glyphicon-remove ezfp-wizard-folder-icon""></span>" & _
                                              "<span style=""display:inline; cursor:pointer;"" id=""folder" & folderCount & """ class=""glyphicon glyphicon-folder-close ezfp-wizard-folder-icon""></span>" & _
                                              f.path & "</div>")
                                Next
                            Next
                            sb.Append("</div>")
                        End If
                    Case 2
                        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 0 Then

                            sb.Append("<div style=""margin-left:4px;"">")

                            sb.Append("<div class=""wizard-font1"" style=""margin-bottom:8px;"">Import image archives<span class=""wizard-font3"">(optional)</span></div>")
                            'do zips and rars option
                            sb.Append("<div style=""margin-left:15px;"">")
                            sb.Append("<div class=""wizard-font2 wizard-desc"">")
                            sb.Append("Search folders for .zip and .rar archives and import images")
                            sb.Append("</div>")

                            ' Archive switch. Any ImageArchiveSetting above 1 renders it on. Its
                            ' script passes 1 only when the setting equals 1, so setting 1 gives
                            ' an off switch sending 1, and setting 3 gives an on switch sending 0.
                            Dim cntrlID = "ezfp-imageptions2"
                            Dim initVal = If(g_ImageArchiveTools.ImageArchiveSetting > 1, "X", "")
                            Dim label = ""
                            Dim jsFunc = If(g_ImageArchiveTools.ImageArchiveSetting = 1, "window.external.doNewUserSetupWizard(10, 1);", "window.external.doNewUserSetupWizard(10, 0);")
                            createSwitcheryOptionsControl(sb, cntrlID, initVal, label, jsFunc)

                            ' The radio choices appear only while archives are on. Their data-v
                            ' values 2 to 4 match the settings form's radio buttons 2 to 4, and
                            ' the shared name optimagearchive keeps them mutually exclusive in the
                            ' page.
                            If g_ImageArchiveTools.ImageArchiveSetting > 1 Then
                                sb.Append("<div style=""margin-top:20px;"" class=""wizard-font2"">")
                                sb.Append("<div class=""radio""><label><input data-v=""2"" type=""radio"" " & If(frmSettings.rbImageArchive2.Checked, "checked", "") & " class=""ezfp-radio-button"" name=""optimagearchive"">" & frmSettings.rbImageArchive2.Text & "</label></div>")
                                ' Options 3 and 4 also take their hover text from the settings
                                ' form's tooltip component. Option 2 has none.
                                sb.Append("<div class=""radio"" title=""" & frmSettings.ToolTip1.GetToolTip(frmSettings.rbImageArchive3) & """><label><input data-v=""3"" type=""radio"" " & If(frmSettings.rbImageArchive3.Checked, "checked", "") & " class=""ezfp-radio-button"" name=""optimagearchive"">" & frmSettings.rbImageArchive3.Text & "</label></div>")
                                sb.Append("<div class=""radio"" title=""" & frmSettings.ToolTip1.GetToolTip(frmSettings.rbImageArchive4) & """><label><input data-v=""4"" type=""radio"" " & If(frmSettings.rbImageArchive4.Checked, "checked", "") & " class=""ezfp-radio-button"" name=""optimagearchive"">" & frmSettings.rbImageArchive4.Text & "</label></div>")
                                sb.Append("</div>")
                            End If
                            sb.Append("</div>")


                            'import metadata
                            sb.Append("<div class=""wizard-font1 wizard-pad"">Import image metadata<span class=""wizard-font3"">(optional)</span></div>")
                            sb.Append("<div style=""margin-left:15px;"">")
                            sb.Append("<div class=""wizard-font2 wizard-desc"">")
                            sb.Append(moreToolTip.Replace("[mediatype]", "images"))
                            sb.Append("</div>")

                            ' The variables declared for the archive switch are reused for the
                            ' metadata switch, which sends code 9 like the video one.
                            cntrlID = "ezfp-imageptions1"
                            initVal = If(frmSettings.chkImportMetadataForImages.Checked, "X", "")
                            label = "This may affect import performance"
                            jsFunc = If(frmSettings.chkImportMetadataForImages.Checked, "window.external.doNewUserSetupWizard(9, 1);", "window.external.doNewUserSetupWizard(9, 0);")
                            createSwitcheryOptionsControl(sb, cntrlID, initVal, label, jsFunc)

                            sb.Append("</div>")

                            sb.Append("</div>")


                        End If
                    Case 3
                        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 0 Then

                            sb.Append("<div class=""wizard-font7 wizard-final-header"">Confirm Options And Import Images</div>")
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Folders:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            'shows the list of folders that will be imported
                            For Each tag As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                                For Each f In tag.Value
                                    sb.Append("<div class=""wizard-folder-display""><span style=""display:inline;"" id=""folder" & folderCount & """ class=""glyphicon glyphicon-folder-close ezfp-wizard-folder-icon""></span>" & f.path & "</div>")
                                Next
                            Next
                            sb.Append("</div>")

                            'image archives
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Import image archives:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            ' Archive choice text comes from GetImportImageArchiveSetting, so it
                            ' matches the wording of the settings form's radio buttons.
                            sb.Append("<span class=""wizard-font5"">" & GetImportImageArchiveSetting() & "</span>")
                            sb.Append("</div>")


                            'import metadata
                            sb.Append("<div class=""wizard-font6-bold wizard-final"">Import image metadata:</div>")
                            sb.Append("<div class=""ezfp-wizard-folders wizard-final-section"">")
                            ' Reads the image metadata checkbox directly, the same control that
                            ' set the step 2 switch.
                            sb.Append("<span class=""wizard-font5"">" & If(frmSettings.chkImportMetadataForImages.Checked = True, "Yes", "No") & "</span>")
                            sb.Append("</div>")

                            'add import button
                            sb.Append("<button style=""margin-top:15px; color:#ffffff !important; background-color:#1b821b !important; border-color:#13632B !important;"" data-wizard=""3"" data-idx=""0"" class=""btn btn-default wizarditem"" type=""button""><span class=""glyphicon glyphicon-import""></span>Import images in " & gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count & " folder" & If(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count > 1, "s", "") & "</button>")
                        End If
                End Select
        End Select
        ' Reached by every path. Unmatched type or step values fall through to here with nothing
        ' appended.
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the caption of the first checked radio button among 2, 3 and 4, tested in that
    ''' order. When none of those is checked, it falls back to button 1's caption, so the result
    ''' always names one of the four.
    ''' </summary>
    Private Function GetImportImageArchiveSetting() As String
        Dim ret = ""
        If frmSettings.rbImageArchive2.Checked Then
            ret = frmSettings.rbImageArchive2.Text
        ElseIf frmSettings.rbImageArchive3.Checked Then
            ret = frmSettings.rbImageArchive3.Text
        ElseIf frmSettings.rbImageArchive4.Checked Then
            ret = frmSettings.rbImageArchive4.Text
        Else
            ret = frmSettings.rbImageArchive1.Text
        End If
        Return ret
    End Function
End Class
