' Builds the HTML for a slide-out display-options panel and appends it to a StringBuilder owned by
' the caller. The integer key chooses which rows to emit: movies, chapters, captures, photo
' folders, images, scene generation, categories, video and performer scenes, or the media player.
' Most rows are delegated to doCreateDisplayControls, and buttons report user actions back to the
' host through window.external calls. For the movie and image keys it also emits grid-column and
' detail-field pickers, as a listbox-style multi-select or a checkbox form depending on IEVersion,
' each with its own jQuery wiring. Output always follows the same order: optional wrapper div, the
' key's table, optional panel script, then the closing div.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.IO
Imports System.Data.SqlClient
Imports ExpTree
Imports AxWMPLib
Imports WMPLib
Imports Microsoft.VisualBasic.FileIO
Imports SharpCompress
Imports MediaInfoNET
Imports System.Drawing.Imaging
Imports System.Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Appends to vPageHTML in place and returns nothing. A key with no matching Case writes no
    ''' table, only the wrapper and script if those flags are set. displayOptionsTop of -1 or lower
    ''' adds no inline style; 120, for example, gives style='top:120px !important;'.
    ''' bGenerateForMainVideoOnly is forwarded only by the chapter case (key 2), and every other
    ''' call passes False. Callers that already hold the panel div or script can turn off
    ''' addDivContainer and addScript so those parts are not duplicated.
    ''' </summary>
    Public Sub doAddDisplayOptionsPanel(ByRef vPageHTML As StringBuilder, ByVal key As Integer, Optional ByVal displayOptionsTop As Integer = -1, Optional ByVal addDivContainer As Boolean = True, Optional ByVal addScript As Boolean = True, Optional ByVal bGenerateForMainVideoOnly As Boolean = False)
        ' A padded empty table row used as a spacer between option rows. It has a single cell, so
        ' it matches the one-column tables of the display cases.
        Dim emptyRow = "<tr><td style=""padding-top:5px;""></td></tr>"
        If addDivContainer Then
            ' The id ezfp-displayoptions-panel is the element every generated script function
            ' targets. The ezfp-allow-togglepanel class lets a click on the panel's own background
            ' toggle it closed (see the click handler near the end).
            vPageHTML.Append("<div " & If(displayOptionsTop > -1, "style='top:" & displayOptionsTop & "px !important;'", "") & " class='ezfp-displayoptions-panel ezfp-allow-togglepanel' id='ezfp-displayoptions-panel'>")
        End If
        ' Keys 1 to 10 build single-column option tables for the different page types, and key 100
        ' builds the two-column player table.
        Select Case key
            Case 9 'VIDEO-OPTIONS
                ' In video scenes
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                ' Rows whose fifth argument is 2 also receive a selection builder such as
                ' doBuildThumbnailPercentageSelection. Rows with 4 pass empty strings there
                ' instead.
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Tags per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                ' The third argument differs between rows of the same key (1, 0, 8, 9 here), and
                ' the second argument passes key, so each control stays tied to this page type.
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-tag-counts", 4, "Show tag totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                ' Hands the host 4 through displaySettings. The category case sends 0 to the same
                ' callback.
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.displaySettings(4);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

            ' Emits the same rows and the same displaySettings(4) button as key 9. The only
            ' difference is the key value forwarded to doCreateDisplayControls, so an edit to one
            ' case has to be repeated in the other to keep them alike.
            Case 10 'PERFORMER-OPTIONS
                ' In performer scenes
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Tags per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-tag-counts", 4, "Show tag totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.displaySettings(4);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

                ' MOVIES
            Case 1 'MOVIE-OPTIONS
                ' Movie options add a hover-preview row and the grid-column and detail-field
                ' pickers to the common thumbnail and page-size rows.
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Videos per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                ' This row carries an extra cog icon whose click calls
                ' doMovieOptions('vidoptions'), the same action as the More options button at the
                ' bottom of this table.
                doCreateDisplayControls(vPageHTML, key, 3, "ezfp-displayoptions-hoverthumbnails", 2, "Hover preview", doBuildHoverPreviewSelection, "", 200, 0, "", "", "<span title=""Settings"" class=""glyphicon glyphicon-cog ezfp-settings-option"" onclick=""window.external.doMovieOptions('vidoptions');""></span>", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-showtitle", 4, "Show title", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                ' Shown only when videoPageView is GridView. The detail-fields row below uses the
                ' reverse test, so exactly one of the two rows is visible for any view.
                vPageHTML.Append("<tr id='video-grid-fields-row' style='display:" & If(videoPageView = EZFPVideoPageView.GridView, "table-row", "none") & ";'>")
                vPageHTML.Append("<td>")
                ' Both the Grid columns and Detail fields buttons send the same
                ' 'toggledetailfields' action to the host. The picker divs below start hidden
                ' (display:none).
                vPageHTML.Append("<div title=""Select which columns to show"" class=""ezfp-display-settings-btn"" onclick=""window.external.doMovieOptions('toggledetailfields');"">Grid columns<span id=""ezfp-grid-arrow"" class=""glyphicon glyphicon-triangle-bottom""></span></div>")
                vPageHTML.Append("<div id='grid-fields-select' style='display:none; margin-top:8px;'>")
                ' IEVersion > oldIEVersion picks a multi-select that a listbox plugin later
                ' restyles; otherwise plain checkboxes inside a form are used. The same test is
                ' repeated for the opening tag, each item, the closing tag and the script, and all
                ' of them must agree or the markup and its handlers will not match.
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("<select id='video-grid-fields' multiple>")
                Else
                    vPageHTML.Append("<form id='video-grid-fields'>")
                End If
                ' One entry for each column in g_videoGridColumnParams, in the dictionary's
                ' enumeration order.
                For Each columnPair As KeyValuePair(Of String, ezfpGridColumnParams) In g_videoGridColumnParams
                    Dim columnId As String = columnPair.Value.columnId
                    ' Thumbnail, id, checksum, bookmarks and rating columns are left out of the
                    ' picker, so the user can never toggle them here.
                    If columnId <> "thumb" AndAlso columnId <> "id" AndAlso columnId <> "checksum" AndAlso columnId <> "bookmarks" AndAlso columnId <> "irating" AndAlso columnId <> "thumbnail" Then
                        If IEVersion > oldIEVersion Then
                            ' An option starts selected when its columnVisibility is exactly
                            ' "visible". Its text is columnName, which the click handler reads
                            ' back with .html() and passes to the host.
                            vPageHTML.Append("<option " & If(columnPair.Value.columnVisibility = "visible", " selected", "") & ">" & columnPair.Value.columnName & "</option>")
                        Else
                            ' The checkbox value is columnName, so the change handler's .val()
                            ' sends the host the same name the listbox path would send.
                            vPageHTML.Append("<div style=""margin-bottom:5px;""><label class=""ezfp-checkbox-label""><input type=""checkbox""" & If(columnPair.Value.columnVisibility = "visible", " checked=""checked""", "") & " value=""" & columnPair.Value.columnName & """><span style=""margin-left:5px;"">" & columnPair.Value.columnName & "</span></label></div>")
                        End If
                    End If
                Next
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("</select>")
                Else
                    vPageHTML.Append("</form>")
                End If
                vPageHTML.Append("</div>")
                ' Runs on document ready, because the listbox plugin needs the select element to
                ' exist already in the DOM.
                vPageHTML.Append("<script>")
                vPageHTML.Append("$(document).ready(function() { ")
                If IEVersion > oldIEVersion Then
                    ' The plugin is given the class 'video-grid-fields', which the delegated
                    ' selector on the next line depends on. The handler is bound on body because
                    ' the .lbjs-item elements are created by the plugin at run time.
                    vPageHTML.Append("  $('select#video-grid-fields').listbox({'class':'video-grid-fields'}); ")
                    vPageHTML.Append("  $('body').on('click', '.video-grid-fields .lbjs-item', function(){  ")
                    ' The first argument 0 marks the video grid. The image case passes 1 to the
                    ' same callback.
                    vPageHTML.Append("      window.external.toggleGridField(0, $(this).html()); ")
                    vPageHTML.Append("  });")
                Else
                    vPageHTML.Append("  $('#video-grid-fields :checkbox').change(function() {   ")
                    vPageHTML.Append("      window.external.toggleGridField(0, $(this).val()); ")
                    vPageHTML.Append("  });")
                End If
                ' Sets a tooltip on the element whose id was passed to the hover-preview row
                ' above, so the two ids must stay the same.
                vPageHTML.Append(" $(""#ezfp-displayoptions-hoverthumbnails"").attr(""title"",""Hovering over thumbnail will show a preview of the video"");")
                vPageHTML.Append("});")
                vPageHTML.Append("</script>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                ' Visible in every view except GridView, the reverse of the grid-columns row.
                vPageHTML.Append("<tr id='video-detail-fields-row' style='display:" & If(videoPageView = EZFPVideoPageView.GridView, "none", "table-row") & ";'>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div title=""Select which fields to show in detail view"" class=""ezfp-display-settings-btn"" onclick=""window.external.doMovieOptions('toggledetailfields');"">Detail fields<span id=""ezfp-detail-arrow"" class=""glyphicon glyphicon-triangle-bottom""></span></div>")

                vPageHTML.Append("<div id='detail-fields-select' style='display:none; margin-top:8px;'>")
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("<select id='video-detail-fields' multiple>")
                Else
                    vPageHTML.Append("<form id='video-detail-fields'>")
                End If
                ' ezfpVideoDetailFields lists every available field, separated by commas. The
                ' saved config value "videodetailfields" lists the chosen ones. Matching is an
                ' exact, case-sensitive string comparison, so a saved "Title, Size" splits into
                ' "Title" and " Size", and only Title would be preselected.
                Dim arrDetailFields As String() = Split(ezfpVideoDetailFields, ",")
                Dim arrSavedDetailFields() As String = Split(getConfigValueByParam("videodetailfields"), ",")
                For Each field As String In arrDetailFields
                    If IEVersion > oldIEVersion Then
                        ' Contains here is the LINQ Enumerable.Contains on the split array. The
                        ' option text is the field name the host receives on click.
                        vPageHTML.Append("<option " & If(arrSavedDetailFields.Contains(field), " selected", "") & ">" & field & "</option>")
                    Else
                        vPageHTML.Append("<div style=""margin-bottom:5px;""><label class=""ezfp-checkbox-label""><input type=""checkbox""" & If(arrSavedDetailFields.Contains(field), " checked=""checked""", "") & " value=""" & field & """><span style=""margin-left:5px;"">" & field & "</span></label></div>")
                    End If
                Next
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("</select>")
                Else
                    vPageHTML.Append("</form>")
                End If
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script>")
                vPageHTML.Append("$(document).ready(function() { ")
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("  $('select#video-detail-fields').listbox({'class':'video-detail-fields'}); ")
                    vPageHTML.Append("  $('body').on('click', '.video-detail-fields .lbjs-item', function(){  ")
                    ' toggleDetailsField uses the same numbering as toggleGridField: 0 for videos,
                    ' 1 for images.
                    vPageHTML.Append("      window.external.toggleDetailsField(0, $(this).html()); ")
                    vPageHTML.Append("  });")
                Else
                    vPageHTML.Append("  $('#video-detail-fields :checkbox').change(function() {   ")
                    vPageHTML.Append("      window.external.toggleDetailsField(0, $(this).val()); ")
                    vPageHTML.Append("  });")
                End If
                vPageHTML.Append("});")
                vPageHTML.Append("</script>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")

                ' A single spacer separates the pickers from the final button row.
                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                ' Movie-specific settings open through doMovieOptions('vidoptions') rather than
                ' displaySettings.
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.doMovieOptions('vidoptions');"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

            ' Chapters show only the thumbnail-size row. This is the only call in the method that
            ' forwards bGenerateForMainVideoOnly instead of False.
            Case 2 'CHAPTER-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", bGenerateForMainVideoOnly)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                ' Chapters use their own configureChapterSettings callback for further options.
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.configureChapterSettings();"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

            ' Capture options: thumbnail size, full-thumbnail and category-total switches, with
            ' further settings through doPictureOptions(16).
            Case 3 'CAPTURE-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-category-counts", 4, "Show category totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                ' Two spacers in a row leave a larger gap before the settings button. The folder
                ' and category tables do the same.
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.doPictureOptions(16);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

                'PHOTOS
            Case 4 'FOLDER-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Folders per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 3, "ezfp-displayoptions-displayfullpath", 4, "Show path", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-folder-counts", 4, "Show folder totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                ' The third argument 11 is the highest index among the display-case rows. The
                ' player case also uses 11 but with key 100.
                doCreateDisplayControls(vPageHTML, key, 11, "ezfp-displayoptions-folder-propercase", 4, "Proper case folder name", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.doPictureOptions(15);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")
            ' Image options follow the movie layout. An animated-GIF switch replaces hover
            ' preview, and the grid and detail pickers use image-specific ids and host codes.
            Case 5 'IMAGE-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Images per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 3, "ezfp-displayoptions-alwaysplaygifanimations", 4, "Animated GIFs", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                ' The grid-columns row is shown only when imagePageView equals 3, and the detail
                ' row at the next block uses the reverse test. This mirrors the movie case, which
                ' compares against EZFPVideoPageView.GridView instead of a number.
                vPageHTML.Append("<tr id='image-grid-fields-row' style='display:" & If(imagePageView = 3, "table-row", "none") & ";'>")
                vPageHTML.Append("<td>")
                ' The image Grid columns and Detail fields buttons both call doPictureOptions(35).
                vPageHTML.Append("<div title=""Select which columns to show"" class=""ezfp-display-settings-btn"" onclick=""window.external.doPictureOptions(35);"">Grid columns<span id=""ezfp-grid-arrow"" class=""glyphicon glyphicon-triangle-bottom""></span></div>")
                vPageHTML.Append("<div id='grid-fields-select' style='display:none; margin-top:8px;'>")
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("<select id='image-grid-fields' multiple>")
                Else
                    vPageHTML.Append("<form id='image-grid-fields'>")
                End If

                ' Reads g_pictureGridColumnParams. Its exclusion list is shorter than the video
                ' one: it does not skip "bookmarks", so an image column with that id would appear
                ' in the picker.
                For Each columnPair As KeyValuePair(Of String, ezfpGridColumnParams) In g_pictureGridColumnParams
                    Dim columnId As String = columnPair.Value.columnId
                    If columnId <> "thumb" AndAlso columnId <> "id" AndAlso columnId <> "checksum" AndAlso columnId <> "irating" AndAlso columnId <> "thumbnail" Then
                        If IEVersion > oldIEVersion Then
                            ' Writes "<option selected>" when the column is visible and a plain
                            ' "<option>" otherwise. The text is again columnName for the click
                            ' handler.
                            vPageHTML.Append("<option" & If(columnPair.Value.columnVisibility = "visible", " selected", "") & ">" & columnPair.Value.columnName & "</option>")
                        Else
                            vPageHTML.Append("<div style=""margin-bottom:5px;""><label class=""ezfp-checkbox-label""><input type=""checkbox""" & If(columnPair.Value.columnVisibility = "visible", " checked=""checked""", "") & " value=""" & columnPair.Value.columnName & """><span style=""margin-left:5px;"">" & columnPair.Value.columnName & "</span></label></div>")
                        End If
                    End If
                Next
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("</select>")
                Else
                    vPageHTML.Append("</form>")
                End If
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script>")
                vPageHTML.Append("$(document).ready(function() { ")
                If IEVersion > oldIEVersion Then
                    ' The plugin class 'image-grid-fields' must match the delegated selector on
                    ' the next line, just as in the video case.
                    vPageHTML.Append("  $('select#image-grid-fields').listbox({'class':'image-grid-fields'}); ")
                    vPageHTML.Append("  $('body').on('click', '.image-grid-fields .lbjs-item', function(){  ")
                    ' The first argument 1 marks the image grid, against 0 for videos.
                    vPageHTML.Append("      window.external.toggleGridField(1, $(this).html()); ")
                    vPageHTML.Append("  });")
                Else
                    vPageHTML.Append("  $('#image-grid-fields :checkbox').change(function() {   ")
                    vPageHTML.Append("      window.external.toggleGridField(1, $(this).val()); ")
                    vPageHTML.Append("  });")
                End If
                vPageHTML.Append("});")
                vPageHTML.Append("</script>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")

                ' The reverse of the grid row: hidden when imagePageView is 3, shown otherwise.
                vPageHTML.Append("<tr id='image-detail-fields-row' style='display:" & If(imagePageView = 3, "none", "table-row") & ";'>")
                vPageHTML.Append("<td>")

                vPageHTML.Append("<div title=""Select which fields to show in detail view"" class=""ezfp-display-settings-btn"" onclick=""window.external.doPictureOptions(35);"">Detail fields<span id=""ezfp-detail-arrow"" class=""glyphicon glyphicon-triangle-bottom""></span></div>")
                vPageHTML.Append("<div id='detail-fields-select' style='display:none; margin-top:8px;'>")
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("<select id='image-detail-fields' multiple>")
                Else
                    vPageHTML.Append("<form id='image-detail-fields'>")
                End If
                ' Same matching as the video detail picker, but against ezfpImageDetailFields and
                ' the "imagedetailfields" config value.
                Dim arrDetailFields As String() = Split(ezfpImageDetailFields, ",")
                Dim arrSavedDetailFields() As String = Split(getConfigValueByParam("imagedetailfields"), ",")
                For Each field As String In arrDetailFields
                    If IEVersion > oldIEVersion Then
                        vPageHTML.Append("<option" & If(arrSavedDetailFields.Contains(field), " selected", "") & ">" & field & "</option>")
                    Else
                        vPageHTML.Append("<div style=""margin-bottom:5px;""><label class=""ezfp-checkbox-label""><input type=""checkbox""" & If(arrSavedDetailFields.Contains(field), " checked=""checked""", "") & " value=""" & field & """><span style=""margin-left:5px;"">" & field & "</span></label></div>")
                    End If
                Next
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("</select>")
                Else
                    vPageHTML.Append("</form>")
                End If
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script>")
                vPageHTML.Append("$(document).ready(function() { ")
                If IEVersion > oldIEVersion Then
                    vPageHTML.Append("  $('select#image-detail-fields').listbox({'class':'image-detail-fields'}); ")
                    vPageHTML.Append("  $('body').on('click', '.image-detail-fields .lbjs-item', function(){  ")
                    ' The 1 tells the host these detail fields belong to images.
                    vPageHTML.Append("      window.external.toggleDetailsField(1, $(this).html()); ")
                    vPageHTML.Append("  });")
                Else
                    vPageHTML.Append("  $('#image-detail-fields :checkbox').change(function() {   ")
                    vPageHTML.Append("      window.external.toggleDetailsField(1, $(this).val()); ")
                    vPageHTML.Append("  });")
                End If
                vPageHTML.Append("});")
                vPageHTML.Append("</script>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")

                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                ' Images return to the same doPictureOptions(15) screen that photo folders use.
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.doPictureOptions(15);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")
            ' Scene generation has only the interval selector and a destructive button. The
            ' interval row passes 9 as its third argument, unlike the other cases, which use 9 for
            ' a switch.
            Case 6 'SCENE GENERATION
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-sceneseconds-option", 2, "Generation interval", doBuildVideoScenesIntervalSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                ' Sends 32 to doMovieNavigate. Its tooltip says it deletes all scenes for all
                ' videos.
                vPageHTML.Append("<div title=""Delete all scenes for all videos"" class=""ezfp-display-settings-btn"" onclick=""window.external.doMovieNavigate(32);"">Delete all scenes...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

            ' Category options use the same three rows as captures, but send further settings to
            ' displaySettings(0).
            Case 7 'CATEGORY-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-category-counts", 4, "Show category totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.displaySettings(0);"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")
            ' Emits the same rows as key 4 with key 8 forwarded. Its More options button calls
            ' doMovieOptions('vidoptions') instead of doPictureOptions(15).
            Case 8 'FOLDER-OPTIONS
                vPageHTML.Append("<table class=""ezfp-displayoptions-table"">")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-displayoptions-thumbnail-option", 2, "Thumbnail size", doBuildThumbnailPercentageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-displayoptions-iso-option", 2, "Folders per page", doBuildItemsPerPageSelection, "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 3, "ezfp-displayoptions-displayfullpath", 4, "Show path", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 8, "ezfp-displayoptions-clipthumbnails", 4, "Show full thumbnail", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 9, "ezfp-displayoptions-folder-counts", 4, "Show folder totals", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 11, "ezfp-displayoptions-folder-propercase", 4, "Proper case folder name", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append(emptyRow)
                vPageHTML.Append(emptyRow)

                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td>")
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" onclick=""window.external.doMovieOptions('vidoptions');"">More options...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table> ")

            ' The player panel is a two-column table. The left 55% holds on/off switches, two per
            ' row, and the right 45% holds the selectors and the keyboard/mouse button.
            Case 100  ' PLAYER-OPTIONS
                ' EW08fwnqdd9w872weQW9e8 decides the layout. When it is true, the right-hand cells
                ' span two columns and selects are 250 px wide; when false, they span one column
                ' and are 225 px wide.
                Dim colSpan As String = If(EW08fwnqdd9w872weQW9e8, " colspan=""2"" ", " colspan=""1"" ")
                Dim playerSelectWidth As Integer = If(EW08fwnqdd9w872weQW9e8, 250, 225)
                emptyRow = "<tr><td" & colSpan & "></td></tr>"
                vPageHTML.Append("<table class=""ezfp-playeroptions-table"" style=""width:100%;"">")
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td valign=""top"" style=""width:55%;"">")
                vPageHTML.Append("<table style=""width:100%;"">")
                vPageHTML.Append("<tr>")
                ' Two doCreateDisplayControls calls share each <tr>, which gives the left column
                ' its two-switch rows.
                doCreateDisplayControls(vPageHTML, key, 2, "ezfp-playeroptions-autoplay", 4, "Auto-play", "", "", 200, 0, "", "", "", "", False)
                doCreateDisplayControls(vPageHTML, key, 3, "ezfp-playeroptions-shuffle", 4, "Shuffle", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 4, "ezfp-playeroptions-repeat", 4, "Repeat", "", "", 200, 0, "", "", "", "", False)
                doCreateDisplayControls(vPageHTML, key, 5, "ezfp-playeroptions-hoverpreview", 4, "Hover preview", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                ' The extra span lets the user clear every saved position through
                ' setPlayerOption(102, ''). The save-volume row does the same with code 103.
                doCreateDisplayControls(vPageHTML, key, 6, "ezfp-playeroptions-saveposition", 4, "Save position", "", "", 200, 0, "", "<span title=""clear all saved positions"" onclick=""window.external.setPlayerOption(102, '');"" class=""ezfp-player-option-btn glyphicons glyphicons-remove-circle""></span>", "", "", False)
                doCreateDisplayControls(vPageHTML, key, 7, "ezfp-playeroptions-savevolume", 4, "Save volume", "", "", 200, 0, "", "<span title=""clear all saved volumes"" onclick=""window.external.setPlayerOption(103, '');"" class=""ezfp-player-option-btn glyphicons glyphicons-remove-circle""></span>", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                doCreateDisplayControls(vPageHTML, key, 11, "ezfp-playeroptions-playclipsonly", 4, "Clips only", "", "", 200, 0, "", "", "", "", False)
                doCreateDisplayControls(vPageHTML, key, 12, "ezfp-playeroptions-randomposition", 4, "Random position", "", "", 200, 0, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("<td valign=""top"" style=""width:45%;"">")
                vPageHTML.Append("<table style=""width:100%;"">")
                vPageHTML.Append("<tr>")
                ' The right-column rows pass colSpan and playerSelectWidth, followed by a further
                ' number that differs per row (200, 150, 130).
                doCreateDisplayControls(vPageHTML, key, 0, "ezfp-playeroptions-player", 2, "Player", doBuildMediaPlayerSelection, colSpan, playerSelectWidth, 200, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                ' PLAYSPEED is passed in the slot where the other rows pass a doBuild...Selection
                ' result.
                doCreateDisplayControls(vPageHTML, key, 1, "ezfp-playeroptions-speed", 2, "Speed", PLAYSPEED, colSpan, playerSelectWidth, 150, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                ' The third argument 101 sits outside the 0–12 range used by the other player
                ' rows.
                doCreateDisplayControls(vPageHTML, key, 101, "ezfp-playeroptions-rotateinterval", 2, "Rotate interval", doBuildMediaPlayerRotateIntervalSelection, colSpan, playerSelectWidth, 130, "", "", "", "", False)
                vPageHTML.Append("</tr>")
                vPageHTML.Append("<tr>")
                vPageHTML.Append("<td" & colSpan & " style=""padding-top:20px;"">")
                ' The button's width is playerSelectWidth, the same width given to the selects
                ' above, so it lines up with them in either layout. Its click sends code 10 to
                ' setPlayerOption.
                vPageHTML.Append("<div class=""ezfp-display-settings-btn"" style=""width:" & playerSelectWidth & "px; text-align:center;"" onclick=""window.external.setPlayerOption(10,'');"">Keyboard/Mouse settings...</div>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table>")
                vPageHTML.Append("</td>")
                vPageHTML.Append("</tr>")
                vPageHTML.Append("</table>")

        End Select
        ' Defines panel helpers for the host or the page to call. Toggle always flips the panel's
        ' visibility, close slides only when the panel is visible, and open slides only when it is
        ' hidden. Each slides from the right using the jQuery UI slide effect.
        If addScript Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("function ezfpToggleDisplayOptionsPanel() { ")
            vPageHTML.Append("     $('#ezfp-displayoptions-panel').toggle('slide', {direction: 'right'}, 'fast');")
            vPageHTML.Append("} ")

            vPageHTML.Append("function ezfpCloseDisplayOptionsPanel() { ")
            vPageHTML.Append("     if($('#ezfp-displayoptions-panel').is(':visible')){$('#ezfp-displayoptions-panel').toggle('slide', {direction: 'right'}, 'fast');}")
            vPageHTML.Append("} ")

            vPageHTML.Append("function ezfpOpenDisplayOptionsPanel() { ")
            vPageHTML.Append("     if(! $('#ezfp-displayoptions-panel').is(':visible')){$('#ezfp-displayoptions-panel').toggle('slide', {direction: 'right'}, 'fast');}")
            vPageHTML.Append("} ")

            ' Bound as soon as the script runs, not on document ready. The panel element must
            ' therefore come earlier in the page, which the wrapper opened above guarantees. A
            ' caller that sets addDivContainer to False has to emit that element before this
            ' script.
            vPageHTML.Append("$('#ezfp-displayoptions-panel').click(function(e) { ")
            ' Only clicks landing directly on an element with ezfp-allow-togglepanel close the
            ' panel. Clicks on the controls inside have other targets and leave it open.
            vPageHTML.Append("  if($(e.target).hasClass('ezfp-allow-togglepanel')){ ")
            ' Focus moves to body before the slide, taking it off whatever element inside the
            ' panel was clicked.
            vPageHTML.Append("      $('body').focus();")
            vPageHTML.Append("      ezfpToggleDisplayOptionsPanel();")
            vPageHTML.Append("  }")
            vPageHTML.Append("});")

            vPageHTML.Append("</script>")
        End If
        ' The closing tag comes after the script, so the script is emitted inside the panel div
        ' when both flags are on.
        If addDivContainer Then
            vPageHTML.Append("</div>")
        End If
    End Sub
End Class
