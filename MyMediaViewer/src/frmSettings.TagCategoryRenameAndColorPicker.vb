' Lets the settings form rename a tag category everywhere it is stored, save the keyboard-shortcut
' option, and build an HTML color-picker page that the embedded browser shows on the color tab. A
' rename goes through the input box and validation, then updates search criteria, the per-category
' config records, the cast category list, the image folder and the mediaart rows, and finally
' reloads the tag UI. Entering the color tab calls buildEZFPColorPicker, which fills the theme
' combo, loads cOptions through initcOptions, and writes the page once. After that,
' colorPickerPageBuilt keeps it from being rewritten until a reset or forced rebuild clears the
' flag.
Imports System.IO

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' Starts False, so the first call to buildEZFPColorPicker writes the page; reset and forced
    ''' rebuild set it back to False.
    ''' </summary>
    Private colorPickerPageBuilt As Boolean

    ''' <summary>
    ''' Renames the selected category. Nothing changes when no row is selected, validation fails,
    ''' the name is blank, or the name is exactly the same. The comparison is case-sensitive, so a
    ''' case-only rename such as "Genre" to "genre" still runs.
    ''' </summary>
    Private Sub cbRenameMovieTagCategory_Click(sender As Object, e As EventArgs) Handles cbRenameMovieTagCategory.Click
        Dim qCriteria As Linq.IQueryable(Of searchcriteria)
        Dim qCfgSettingsMovie, qCfgSettingsPhoto As Linq.IQueryable(Of configsettings)
        Dim configRecset As configsettings
        Dim oldCategory As String = ""
        Dim newCategory As String

        ' The handler reads SelectedItems(0) again further down, so it needs a selected row both
        ' here and after the input box closes.
        If (lstvTagCategories.SelectedItems.Count = 0) Then Exit Sub

        oldCategory = lstvTagCategories.SelectedItems(0).Text

        newCategory = frmEZFPMessageBox.showEZFPInputBox("Enter in a new name for this category:", "Rename category", oldCategory, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, Nothing, False, False, "", "", False)

        ' doFormatAndValidateTagCategory receives newCategory before the equality and blank
        ' checks, so those checks see whatever value it leaves there.
        If (doFormatAndValidateTagCategory(newCategory)) Then
            If newCategory <> oldCategory And Trim(newCategory) <> "" Then
                Dim configParam As String

                ' Called before any record is touched, so the criteria display is reset before the
                ' category rows change.
                doShowAllCriteria(False, False)

                'Update the category for the corresponding search criteria
                qCriteria = From recset In db.searchcriteria
                            Where recset.category = oldCategory
                            Select recset

                If qCriteria.Count > 0 Then
                    For Each xCriteria As searchcriteria In qCriteria
                        xCriteria.category = newCategory
                        ' SaveChanges runs once per changed row rather than once after the loop.
                        db.SaveChanges()
                    Next
                End If
                qCriteria = Nothing


                'Handle renaming the names of the configsettings: searchtagsettings:{M|P}:{category}
                'Since they're primary keys, the mechanism to update them is to create new records and delete the old ones
                configParam = "searchtagsettings:M:" & oldCategory

                ' The parameter text is the primary key, so a renamed key cannot be edited in
                ' place. The old movie and photo rows are deleted here, and
                ' ToggleTagCategoryAssignment writes rows under the new name.
                qCfgSettingsMovie = From recset In db.configsettings
                                     Where recset.parameter = configParam
                                     Select recset

                If qCfgSettingsMovie.Count > 0 Then
                    'delete old movie records
                    For Each configRecset In qCfgSettingsMovie
                        db.DeleteObject(configRecset)
                        db.SaveChanges()
                    Next
                End If
                qCfgSettingsMovie = Nothing

                'Now delete old photo records from the configparam tables
                configParam = "searchtagsettings:P:" & oldCategory

                qCfgSettingsPhoto = From recset In db.configsettings
                                     Where recset.parameter = configParam
                                     Select recset
                If qCfgSettingsPhoto.Count > 0 Then
                    'delete old photo records
                    For Each xPhotoSetting As configsettings In qCfgSettingsPhoto
                        db.DeleteObject(xPhotoSetting)
                        db.SaveChanges()
                    Next
                End If
                qCfgSettingsPhoto = Nothing

                'Note that new records will be created in the following function.
                'Toggle movie/photo assignments
                ToggleTagCategoryAssignment("M", CType(lstvTagCategories.SelectedItems(0).SubItems(1), EZFP_ListviewSubitem).Checked, newCategory)
                ToggleTagCategoryAssignment("P", CType(lstvTagCategories.SelectedItems(0).SubItems(2), EZFP_ListviewSubitem).Checked, newCategory)

                ' Rewrites the stored cast category list, so a cast category keeps that role after
                ' being renamed.
                updateCastCategoryName(oldCategory, newCategory)

                ' Saves the database work from the steps above before the UI and file system are
                ' changed.
                saveDBConn(True, False, False, False)

                ' Updates the list row, the value list's Tag and the group caption to the new
                ' name, so they match the renamed records.
                lstvTagCategories.SelectedItems(0).Text = newCategory
                lstMovieTagValues.Tag = newCategory
                groupTagValues.Text = newCategory

                'Rename the category folder for tags
                If Directory.Exists(LocalAppTagImageFolder & "\" & oldCategory) Then
                    ' Windows paths ignore case, so a direct move from "Genre" to "genre" names
                    ' the same folder. Moving through a randomly named temporary folder lets the
                    ' case-only rename take effect.
                    If String.Equals(oldCategory, newCategory, StringComparison.OrdinalIgnoreCase) Then
                        Dim tempTagFolder As String = LocalAppTagImageFolder & "\" & Path.GetRandomFileName()
                        Directory.Move(LocalAppTagImageFolder & "\" & oldCategory, tempTagFolder)
                        Directory.Move(tempTagFolder, LocalAppTagImageFolder & "\" & newCategory)
                    Else
                        ' Runs only when the old folder exists; with no folder, nothing is moved.
                        Directory.Move(LocalAppTagImageFolder & "\" & oldCategory, LocalAppTagImageFolder & "\" & newCategory)
                    End If
                End If

                'Update all probable mediaart.category entries to be the new category
                ExecSQL("UPDATE mediaart SET category = {0} WHERE category = {1}", newCategory, oldCategory)

                'Reload the manage tags form
                updateTagInformation(True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds g_tagcategorycast, a colon-separated list of category names, and saves it under
    ''' "tagcategorycast". It does nothing when IsSomething rejects the global. Every entry is
    ''' lower-cased, not only the renamed one. For example, "Actors:Crew" with old "crew" and new
    ''' "Staff" becomes "actors:staff".
    ''' </summary>
    Private Sub updateCastCategoryName(ByVal oldCategory As String, newCategory As String)

        If IsSomething(g_tagcategorycast) Then
            Dim stringCast As String = g_tagcategorycast
            ' The global is emptied first and then rebuilt entry by entry, so the ":" separator
            ' goes only between entries.
            g_tagcategorycast = ""

            Dim arCast() As String = Split(stringCast, ":")
            Dim i As Integer

            For i = 0 To arCast.Length - 1
                Dim stringEntry As String = arCast(i)
                ' The match ignores case under the invariant culture, so "CREW" and "crew" both
                ' match the old name.
                If String.Compare(stringEntry, oldCategory, StringComparison.InvariantCultureIgnoreCase) = 0 Then stringEntry = newCategory
                If g_tagcategorycast.Length > 0 Then g_tagcategorycast &= ":"
                g_tagcategorycast &= LCase(stringEntry)
            Next
            setConfigValueByParam("tagcategorycast", g_tagcategorycast, Nothing, False, False)
        End If
    End Sub


    ''' <summary>
    ''' Saves the checkbox state as soon as it changes; no separate save step is needed.
    ''' </summary>
    Private Sub chkEnableKeyboardShortcuts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableKeyboardShortcuts.CheckedChanged
        setConfigValueByParam("enablekeyshortcuts", chkEnableKeyboardShortcuts.Checked, Nothing, False, False)
    End Sub
    Private Sub TabPage11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage11.Enter
        ' Runs on every entry to the tab. The theme list fills only while empty, and the page is
        ' written only when colorPickerPageBuilt is False.
        buildEZFPColorPicker()
    End Sub

    ''' <summary>
    ''' Fills cOptions with one entry per color setting. Each value is "label:defaulthex:savedhex",
    ''' and the saved part is empty when getConfigValueByParam returns nothing. The order of the Add
    ''' calls decides where section headers fall on the color page. The set is cleared first so the
    ''' second call during a reset rebuilds it with the newly saved values.
    ''' </summary>
    Private Sub initcOptions()
        cOptions.Clear()
        cOptions.Add("cmainbackcolor", "Backcolor:dee3f9:" & getConfigValueByParam("cmainbackcolor"))
        cOptions.Add("cmainforecolor", "Forecolor:000000:" & getConfigValueByParam("cmainforecolor"))
        cOptions.Add("cstatusbackcolor", "Status Backcolor:2d2d2d:" & getConfigValueByParam("cstatusbackcolor"))
        cOptions.Add("cstatusforecolor", "Status Forecolor:ffffff:" & getConfigValueByParam("cstatusforecolor"))
        cOptions.Add("cpagebackcolor", "Backcolor:ffffff:" & getConfigValueByParam("cpagebackcolor"))
        cOptions.Add("cpagefontcolor", "Forecolor:666666:" & getConfigValueByParam("cpagefontcolor"))
        cOptions.Add("cpagehdrbackcolor", "Header Backcolor:606161:" & getConfigValueByParam("cpagehdrbackcolor"))
        cOptions.Add("cpagehdrforecolor", "Header Forecolor:dbdbdb:" & getConfigValueByParam("cpagehdrforecolor"))
        cOptions.Add("cpagehdrselected", "Header Highlight Forecolor:ffffff:" & getConfigValueByParam("cpagehdrselected"))
        cOptions.Add("cpagelinkfontcolor", "Link Forecolor:395D9F:" & getConfigValueByParam("cpagelinkfontcolor"))
        cOptions.Add("cpagehighlight", "Selected Highlight:ddccff:" & getConfigValueByParam("cpagehighlight"))
        cOptions.Add("cpagehighlightforecolor", "Selected Highlight Forecolor:000000:" & getConfigValueByParam("cpagehighlightforecolor"))
        cOptions.Add("cmediadetailslabel", "Media Details:395D9F:" & getConfigValueByParam("cmediadetailslabel"))
        ' The placeholder takes one counting slot on the page but draws no picker. It brings the
        ' count to 12, so the Menus header still lands on cmenubackcolor at 13 after the six
        ' skipped list-row entries.
        cOptions.Add("dummy", "dummy:dummy:dummy")
        cOptions.Add("cmovielistrow", "Backcolor:ffffff:" & getConfigValueByParam("cmovielistrow"))
        cOptions.Add("cmovielistrowforecolor", "Forecolor:000000:" & getConfigValueByParam("cmovielistrowforecolor"))
        cOptions.Add("cmovielistrowhighlight", "Highlight Backcolor:efe9fb:" & getConfigValueByParam("cmovielistrowhighlight"))
        cOptions.Add("cmovielistrowhighlightforecolor", "Highlight Forecolor:000000:" & getConfigValueByParam("cmovielistrowhighlightforecolor"))
        cOptions.Add("cmovielistrowselected", "Selected Backcolor:ddccff:" & getConfigValueByParam("cmovielistrowselected"))
        cOptions.Add("cmovielistrowselectedforecolor", "Selected Forecolor:000000:" & getConfigValueByParam("cmovielistrowselectedforecolor"))
        cOptions.Add("cmenubackcolor", "Backcolor:dee3f9:" & getConfigValueByParam("cmenubackcolor"))
        cOptions.Add("cmenuforecolor", "Forecolor:000000:" & getConfigValueByParam("cmenuforecolor"))
        cOptions.Add("cthumbnailbordercolor", "Thumbnail Border Color:666666:" & getConfigValueByParam("cthumbnailbordercolor"))
        cOptions.Add("cdropshadow", "Drop Shadow:B6B6BF:" & getConfigValueByParam("cdropshadow"))

        ' The default for the image color follows the saved header back color. It falls back to
        ' 606161 only when none is saved, e.g. a saved "112233" gives "Rating/Image
        ' Color:112233:<saved image color>".
        Dim imageColor As String = getConfigValueByParam("cpagehdrbackcolor")
        cOptions.Add("cimagecolor", "Rating/Image Color:" & IIf(imageColor <> "", imageColor, "606161") & ":" & getConfigValueByParam("cimagecolor"))

        cOptions.Add("clightboxhighlightforecolor", "Lightbox Highlight Color:F9AB2D:" & getConfigValueByParam("clightboxhighlightforecolor"))



    End Sub
    ''' <summary>
    ''' breset writes every default color through updateProgramColors and rewrites the page.
    ''' bforceRebuild refills the theme list and rewrites the page. With neither flag, a call after
    ''' the first build only fills an empty theme list.
    ''' </summary>
    Private Sub buildEZFPColorPicker(Optional ByVal breset As Boolean = False, Optional ByVal bforceRebuild As Boolean = False)
        Dim arColor() As String
        Dim swColorPicker As StreamWriter
        Dim filePath As String
        Dim stringHeaderName As String
        Dim sKey As String
        Dim bDisabledCPKey As Boolean = False
        Dim themeName As String

        themeName = getConfigValueByParam("ezfpcolortheme")
        ' Used when no theme is saved, so the combo always shows a theme name.
        If themeName.Length = 0 Then themeName = "ezfp ambiance"

        If bforceRebuild Or cmboSelectTheme.Items.Count = 0 Then
            Dim pngSize As Integer

            Dim colorHex As String = ""

            cmboSelectTheme.Items.Clear()
            ImageListThemes.Images.Clear()

            ' Scales the 16-pixel icon to the display DPI. For example, 144 DPI gives 16 * 1.5 =
            ' 24 pixels.
            pngSize = 16 * (EZFP_DPI / 96)
            ImageListThemes.ImageSize = New Size(pngSize, pngSize)

            For Each xTheme In g_colorThemes
                ' colorHex is relied on to hold this theme's swatch color after the call; it is
                ' read next as "#" & colorHex.
                loadColorTheme(xTheme.Value, True, colorHex)

                Using bmp As New Bitmap(pngSize, pngSize)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)

                        Using rbrush As New SolidBrush(Color.Black)
                            ' Draws a black square from pixel 1 onward and then a color square
                            ' from pixel 2, leaving a white edge and a black border around the
                            ' swatch. At 16 pixels the color square is 13 by 13.
                            g.FillRectangle(rbrush, New Rectangle(1, 1, pngSize - 1, pngSize - 1))
                            Using cbrush As New SolidBrush(ColorTranslator.FromHtml("#" & colorHex))
                                g.FillRectangle(cbrush, New Rectangle(2, 2, pngSize - 3, pngSize - 3))

                                ImageListThemes.Images.Add(bmp)
                                ' Images.Count - 1 is the index of the bitmap just added, which
                                ' ties each combo item to its own icon.
                                cmboSelectTheme.Items.Add(New ComboBoxIconItem(xTheme.Value, ImageListThemes.Images.Count - 1))
                            End Using
                        End Using
                    End Using
                End Using
            Next

            ' The flag is raised only while Text is set to the saved theme, so this programmatic
            ' selection is marked as distinct from a user's choice.
            cmboSelectTheme.bypassSelectionEvent = True

            cmboSelectTheme.Text = themeName

            cmboSelectTheme.bypassSelectionEvent = False

        End If

        Dim aHeaders() As String

        filePath = LocalAppDataTempFolder & "\ezfp_colorpicker.html"

        stringHeaderName = "Program;Main Content;Menus;Miscellaneous"
        aHeaders = Split(stringHeaderName, ";")

        ' Exits before colorPickerPageBuilt is set, so the next tab entry checks again and builds the page once the
        ' plugin folder exists.
        If Not Directory.Exists(LocalAppDataFolder & "\plugins\jquery-colorpicker") Then
            'Notify something didn't install correctly
            Directory.CreateDirectory(LocalAppDataFolder & "\plugins")
            ' Writes a one-line error page and shows it instead of the picker; CreateDirectory
            ' makes the plugins folder first so the StreamWriter has somewhere to write.
            swColorPicker = New StreamWriter(LocalAppDataFolder & "\plugins\error.html")
            swColorPicker.WriteLine("plugins not installed!")
            swColorPicker.Close()

            wbColorPicker.Navigate(LocalAppDataFolder & "\plugins\error.html")
            Exit Sub
        End If

        ' Loaded on every call that gets past the plugin check, so the page and the reset loop
        ' read current saved values.
        initcOptions()

        'ok needed to rebuild the colorPicker page in order to reset the colors (set the defaults in the user's appdata 
        'and SQL table... only if user choses yes from dialog, so that they don't accidently reset)
        If breset Then

            For Each xcOption In cOptions
                arColor = Split(xcOption.Value.ToString(), ":")
                ' arColor(1) is the default hex from initcOptions, so every setting is written
                ' back to its default.
                updateProgramColors(xcOption.Key.ToString(), arColor(1), True, False)
            Next

            ' Reloaded so the saved parts now hold the defaults just written, and the page shows
            ' them.
            initcOptions()

            colorPickerPageBuilt = False
        End If

        If bforceRebuild Then
            colorPickerPageBuilt = False
        End If

        ' colorPickerPageBuilt caches the written page. After the first build, entering the tab only renavigates
        ' nothing; a rewrite happens only on reset or forced rebuild.
        If Not colorPickerPageBuilt Then
            colorPickerPageBuilt = True

            Dim colcnt As Integer = 0

            swColorPicker = New StreamWriter(filePath)

            ' The header generator returns the opening HTML up to the head section. The lines
            ' below add the colorpicker script and stylesheet by relative path, then close head
            ' and open body.
            swColorPicker.WriteLine(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", False, "window", False, 0, False, -1, False, False, True, False, False, False, False, True, False, False, False, False, False, False, False, False))
            swColorPicker.WriteLine("		<script src=""../plugins/jquery-colorpicker/jquery.colorpicker.js""></script>")
            swColorPicker.WriteLine("		<link href=""../plugins/jquery-colorpicker/jquery.colorpicker.css"" rel=""stylesheet"" type=""text/css""/>")

            swColorPicker.WriteLine("        <style>")
            swColorPicker.WriteLine("			body {")
            swColorPicker.WriteLine("				font-family:	'Segoe UI', Verdana, Arial, Helvetica, sans-serif;")
            swColorPicker.WriteLine("				font-size:		50%;")
            swColorPicker.WriteLine("				height:1200px;")
            swColorPicker.WriteLine("				margin: 0; padding: 2px; border: 0; outline: 0;")
            swColorPicker.WriteLine("			}")
            swColorPicker.WriteLine("")
            swColorPicker.WriteLine("			.ezfpimages {")
            swColorPicker.WriteLine("              width: 150px;")
            swColorPicker.WriteLine("              display: inline-block;")
            swColorPicker.WriteLine("			}")

            swColorPicker.WriteLine("			h2, .h2 {")
            swColorPicker.WriteLine("              font-size: 12px;")
            swColorPicker.WriteLine("			}")
            swColorPicker.WriteLine("			input, button, select, textarea {")
            swColorPicker.WriteLine("              font-size: 12px;")
            swColorPicker.WriteLine("			}")

            swColorPicker.WriteLine("			.ezfp-background-options {")
            swColorPicker.WriteLine("              font-size: 12px;")
            swColorPicker.WriteLine("			}")

            swColorPicker.WriteLine("			.ezfp-chk {")
            swColorPicker.WriteLine("              margin-left:5px; margin-top:10px; display:block;")
            swColorPicker.WriteLine("			}")

            ' When isLightColor returns True, the header's back and fore colors are swapped, so
            ' the section bars use the header fore color as background.
            If isLightColor(Nothing, False, 220) Then
                swColorPicker.WriteLine("			.hdrezfpcp { width:90%; margin-top:30px; padding: 4px; background-color:#" & g_programColors.cPageHdrForecolor & "; vertical-align:middle; margin-left:10px; display:inline-block; color: #" & g_programColors.cPageHdrBackcolor & "; font: 12px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: bold;} ")
            Else
                swColorPicker.WriteLine("			.hdrezfpcp { width:90%; margin-top:30px; padding: 4px; background-color:#" & g_programColors.cPageHdrBackcolor & "; vertical-align:middle; margin-left:10px; display:inline-block; color: #" & g_programColors.cPageHdrForecolor & "; font: 12px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: bold;} ")
            End If
            swColorPicker.WriteLine("			.hrezfpcp { margin-top:15px; margin-bottom:10px; width:95%; color: #D3D3D3; background-color: #D3D3D3; height: 1px; border: 0;} ")
            swColorPicker.WriteLine("        </style>")
            swColorPicker.WriteLine("    </head>")
            swColorPicker.WriteLine("    <body>")
            swColorPicker.WriteLine("<div style='white-space:nowrap; width:100%;'>")
            colcnt = 0
            ' The first section header is written before the loop, because the loop only writes
            ' headers at counts 3, 13 and 15.
            swColorPicker.WriteLine("<div style='margin-top:5px !important;' class='hdrezfpcp'>" & aHeaders(0) & "</div>")
            swColorPicker.WriteLine("<div style='white-space:nowrap; width:100%;'>")

            For Each xcOption In cOptions
                sKey = LCase(xcOption.Key.ToString())

                Select Case sKey
                    ' These status-bar and media-list settings stay in cOptions, so resets still
                    ' cover them, but they get no picker and do not advance colcnt.
                    Case "cstatusbackcolor", "cstatusforecolor", "cmovielistrow", "cmovielistrowforecolor", "cmovielistrowhighlight", "cmovielistrowhighlightforecolor", "cmovielistrowselected", "cmovielistrowselectedforecolor"
                        Continue For
                End Select

                ' An entry whose text contains "dummy" still advances colcnt below but writes no
                ' picker markup.
                bDisabledCPKey = xcOption.ToString().Contains("dummy")


                ' Only entries that are not skipped are counted. In Add order that gives
                ' cmainbackcolor=1, cpagebackcolor=3 (Main Content), dummy=12, cmenubackcolor=13
                ' (Menus) and cthumbnailbordercolor=15 (Miscellaneous).
                colcnt = colcnt + 1
                Select Case colcnt
                    Case 3
                        swColorPicker.WriteLine("</div>")
                        swColorPicker.WriteLine("<div class='hdrezfpcp'>" & aHeaders(1) & "</div>")
                        swColorPicker.WriteLine("<div style='white-space:nowrap; width:100%;'>")
                    Case 13
                        swColorPicker.WriteLine("</div>")
                        swColorPicker.WriteLine("<div class='hdrezfpcp'>" & aHeaders(2) & "</div>")
                        swColorPicker.WriteLine("<div style='white-space:nowrap; width:100%;'>")
                    Case 15
                        swColorPicker.WriteLine("</div>")
                        swColorPicker.WriteLine("<div class='hdrezfpcp'>" & aHeaders(3) & "</div>")
                        swColorPicker.WriteLine("<div style='white-space:nowrap; width:100%;'>")
                End Select

                ' Parts: 0 is the label, 1 is the default hex and 2 is the saved hex. All three
                ' exist for each entry, even when the saved value is empty.
                arColor = Split(xcOption.Value.ToString(), ":")

                'Build the color header element
                If bDisabledCPKey = False Then
                    ' Even counts use a 100px left margin and odd counts 60px. With the <br> after
                    ' each even count, two pickers share a row.
                    swColorPicker.WriteLine("			<div style='margin-left: " & IIf(colcnt Mod 2 = 0, "100", "60") & "px; display: inline-block;' id=""" & xcOption.Key.ToString() & """>")
                    swColorPicker.WriteLine("				<h2>" & arColor(0) & ":</h2>")
                    ' Shows the saved color when one exists, otherwise the default; e.g. an empty
                    ' saved part for cmainbackcolor shows dee3f9.
                    swColorPicker.WriteLine("				<input type=""text"" class=""cp-" & xcOption.Key.ToString() & """ value=""" & IIf(Trim(arColor(2)).Length = 0, arColor(1), arColor(2)) & """/>")
                    swColorPicker.WriteLine("				<span id=""cp-alt-" & xcOption.Key.ToString() & "-span"" class=""cp-alt-" & xcOption.Key.ToString() & """ style=""cursor:pointer; display: inline-block; border: thin solid black; vertical-align: top; padding: 5px 20px 15px 20px;""></span>")
                    swColorPicker.WriteLine("			</div>")

                    swColorPicker.WriteLine("")
                    swColorPicker.WriteLine("		")
                    swColorPicker.WriteLine("		<script>")
                    swColorPicker.WriteLine("           	$( function() {")
                    swColorPicker.WriteLine("")
                    swColorPicker.WriteLine("				$('.cp-" & xcOption.Key.ToString() & "').colorpicker({")
                    swColorPicker.WriteLine("					altField: '.cp-alt-" & xcOption.Key.ToString() & "',")
                    swColorPicker.WriteLine("					altProperties: 'background-color',")
                    swColorPicker.WriteLine("					altAlpha: true,")
                    swColorPicker.WriteLine("					showCancelButton: true,")
                    swColorPicker.WriteLine("					alpha: false,")
                    swColorPicker.WriteLine("					altOnChange: true,")
                    ' When the dialog closes, the chosen color is reported by navigating to
                    ' "CP:<key>:<color>", e.g. "CP:cmenubackcolor:" followed by the formatted
                    ' color.
                    swColorPicker.WriteLine("                  close: function(event, color) {window.navigate('CP:" & xcOption.Key.ToString() & ":' +  color.formatted);}")
                    swColorPicker.WriteLine("				});")
                    swColorPicker.WriteLine("              var cpdialog = $('.cp-" & xcOption.Key.ToString() & "').colorpicker();")
                    ' Clicking the swatch span opens the same picker. stopPropagation keeps the
                    ' click from reaching elements outside the span.
                    swColorPicker.WriteLine("		        $('#cp-alt-" & xcOption.Key.ToString() & "-span').click(function(e) {")
                    swColorPicker.WriteLine("			        e.stopPropagation();")
                    swColorPicker.WriteLine("			        cpdialog.colorpicker('open');")
                    swColorPicker.WriteLine("		        });")
                    swColorPicker.WriteLine("			});")
                    swColorPicker.WriteLine("		</script>")
                End If

                ' An even count ends a row of two pickers, which is why the dummy slot is needed
                ' to keep pairs aligned.
                If colcnt Mod 2 = 0 Then
                    swColorPicker.WriteLine("<br>")
                End If
            Next

            swColorPicker.WriteLine("<br>")

            swColorPicker.WriteLine("			<div style='margin-left: 60px; margin-bottom:100px; display: inline-block;'>")
            swColorPicker.WriteLine("				<h2>Background pattern:</h2>")


            ' The pattern select is written into the same stream. The two checkboxes that follow
            ' call doSetBackgroundRepeat and doSetBackgroundStretch through window.external and
            ' start checked from the current globals.
            doBuildBackgroundPatternSelect(swColorPicker)
            swColorPicker.WriteLine("<div class='ezfp-chk'><input type='checkbox' name='backgroundrepeat' onclick='window.external.doSetBackgroundRepeat(this.checked);' " & If(g_ezfppagebackground_tile, "checked", "") & "><span class='hh1'> Tile background</span></div>")
            swColorPicker.WriteLine("<div class='ezfp-chk'><input type='checkbox' name='backgroundstretch' onclick='window.external.doSetBackgroundStretch(this.checked);' " & If(g_ezfppagebackground_stretch, "checked", "") & "><span class='hh1'> Stretch to fit</span></div>")
            swColorPicker.WriteLine("			</div>")

            swColorPicker.WriteLine("</div>")
            swColorPicker.WriteLine("    </body>")
            swColorPicker.WriteLine("</html>")
            ' The file must be closed before Navigate, or the browser may load a partly written
            ' page.
            swColorPicker.Close()

            ' Set before Navigate, so it is already True when the page starts loading.
            bEZFPColorPickerLoaded = True
            wbColorPicker.Navigate(filePath)

        End If

    End Sub

End Class
