' Builds the fancytree skin stylesheet from the program's current colour scheme and folder/tag
' tree font, and writes it to disk as two files that differ only in their background rule. The CSS
' is built line by line in a StringBuilder. The body rule and the tree container rule each get a
' [BACKGROUND] placeholder, which is replaced when each file is written by one of two strings from
' generateBackgroundCSS. When a refresh is forced after initial loading has finished, the new
' sheets are injected into the embedded pages through execJSScript. The main form's folder trees
' load the "1" variant, while the tag trees and the settings form's trees load the other.
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.ComVisibleAttribute
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Drawing.Imaging
Imports System.Data.SqlServerCe
Imports System.Management
Imports Ionic.Zip
Imports System.Data.Entity
Imports System.Text.Encoding
Imports System.Math
Imports WMPLib
Imports System.Data.Entity.Infrastructure
Imports MetadataExtractor
Imports SharpCompress
Imports System.Data.SqlClient

Partial Public Class frmMain : Inherits EZFPExtendedForm : Implements FormSnapToggleFullScreen

#Region "subs and functions"

#Region "css functions"

    ''' <summary>
    ''' Does nothing unless forced or ui.fancytree.eazyflixpix.css is missing; only that first
    ''' file's existence is tested, so the eazyflixpix1.css variant is regenerated only alongside
    ''' it. With bypassBackgroundPattern True, no placeholder is emitted, so both files come out
    ''' identical with background-image: none.
    ''' </summary>
    Public Sub doCreateEZFPFancyTreeCustomCSS(forceupdatepage As Boolean, Optional ByVal bypassBackgroundPattern As Boolean = False)
        ' Gives a quick exit on normal startup once the skin exists; callers pass forceupdatepage
        ' True after changing colours or fonts so the file is rebuilt.
        If forceupdatepage = True OrElse System.IO.File.Exists(LocalAppDataFolder & "\plugins\fancytree\skin-eazyflixpix\ui.fancytree.eazyflixpix.css") = False Then
            Dim sb As StringBuilder = New StringBuilder()
            ' The g_programColors values are concatenated after a literal "#", so they are held as
            ' bare hex digits, whereas ColorTranslator.ToHtml returns a finished HTML colour (a
            ' "#rrggbb" string or a known colour name) and needs no prefix.
            Dim selBackColor As String = "#" & g_programColors.cPageHighlight
            Dim selBorderColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHighlight, Nothing, 40, False))
            Dim actBorderColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
            ' The active and focus colours reuse the page highlight, so an active node's border
            ' (focBackColor) is the same colour as its fill.
            Dim actBackColor As String = "#" & g_programColors.cPageHighlight
            Dim focBackColor As String = "#" & g_programColors.cPageHighlight
            Dim hoverBackColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 30, True))
            ' Index 0 is substituted into eazyflixpix.css and index 1 into eazyflixpix1.css; both
            ' are computed up front so one CSS build serves both files.
            Dim cdStrings(1) As String
            cdStrings(0) = generateBackgroundCSS(False, False)
            cdStrings(1) = generateBackgroundCSS(True, False)
            ' The scrollbar-* properties are non-standard ones honoured by legacy Internet
            ' Explorer rendering. g_highlightColor and g_highlightBorderColor are inserted without
            ' a "#", so they must already be complete colour strings.
            appendToStringBuilder(True, sb, "    body { ")
            appendToStringBuilder(True, sb, "    scrollbar-face-color: #" + g_programColors.cPageHdrBackcolor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-shadow-color: " + actBorderColor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-highlight-color:" + actBorderColor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-3dlight-color: " + actBorderColor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-darkshadow-color: " + actBorderColor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-track-color: " + g_highlightColor + "; ")
            appendToStringBuilder(True, sb, "    scrollbar-arrow-color: #" + g_programColors.cPageHdrForecolor + "; ")
            ' The placeholder must stay on a line of its own inside the body block; it is swapped
            ' out only at write time, so the builder itself never holds real background CSS.
            If bypassBackgroundPattern = False Then
                appendToStringBuilder(True, sb, "[BACKGROUND]")
            Else
                appendToStringBuilder(True, sb, "    background-image: none;")
            End If
            appendToStringBuilder(True, sb, "    } ")

            ' Indents the folder options area by 20px.
            appendToStringBuilder(True, sb, "    .ezfp-folderoptions { ")
            appendToStringBuilder(True, sb, "       margin-left:20px;")
            appendToStringBuilder(True, sb, "    } ")

            ' Gives each node row 5px of vertical padding; !important lets it win over the base
            ' fancytree skin's own node padding.
            appendToStringBuilder(True, sb, "    span.fancytree-node { ")
            appendToStringBuilder(True, sb, "       padding:5px 0px 5px 0px !important;")
            appendToStringBuilder(True, sb, "    } ")

            ' Replaces the stock checkbox with a 16px image. The path is relative to the CSS file:
            ' from LocalAppDataFolder\plugins\fancytree\skin-eazyflixpix, the three "../" steps
            ' climb to LocalAppDataFolder, so the image resolves to
            ' LocalAppDataFolder\graphics\ezfp_checkbox_off.png. The 0% 0% position pins the image
            ' to its top-left corner regardless of offsets set elsewhere.
            appendToStringBuilder(True, sb, "    span.fancytree-checkbox{ ")
            appendToStringBuilder(True, sb, "     width: 16px !important; ")
            appendToStringBuilder(True, sb, "     height: 16px !important; ")
            appendToStringBuilder(True, sb, "     margin-right: 4px !important; ")
            appendToStringBuilder(True, sb, "     background-image: url(""../../../graphics/ezfp_checkbox_off.png"");")
            appendToStringBuilder(True, sb, "     background-position: 0% 0% !important; ")
            appendToStringBuilder(True, sb, "    } ")

            ' A node carrying fancytree-selected swaps its checkbox image to the "on" graphic
            ' through this later, more specific rule.
            appendToStringBuilder(True, sb, "    .fancytree-selected span.fancytree-checkbox{ ")
            appendToStringBuilder(True, sb, "     background-image: url(""../../../graphics/ezfp_checkbox_on.png"") !important; ")
            appendToStringBuilder(True, sb, "    } ")

            ' The tag and folder header labels are pinned absolutely to the page's top-left corner
            ' in header colours. The tag header also gets a top border and is 1px shorter in its
            ' padding than the folder header.
            appendToStringBuilder(True, sb, "    #tagheadername { ")
            appendToStringBuilder(True, sb, "       padding-top:3px; padding-bottom:5px; padding-left:5px; display:inline-block; color: #" + g_programColors.cPageHdrForecolor + " !important; background-color: #" + g_programColors.cPageHdrBackcolor + "; border-right: 1px solid " + g_highlightBorderColor + "; border-top: 1px solid " + g_highlightBorderColor + "; position:absolute; top:0px; left:0px;")
            appendToStringBuilder(True, sb, "    } ")

            appendToStringBuilder(True, sb, "    #folderheadername { ")
            appendToStringBuilder(True, sb, "       padding-top:4px; padding-bottom:6px; padding-left:5px; display:inline-block; color: #" + g_programColors.cPageHdrForecolor + " !important; background-color: #" + g_programColors.cPageHdrBackcolor + "; border-right: 1px solid " + g_highlightBorderColor + "; position:absolute; top:0px; left:0px;")
            appendToStringBuilder(True, sb, "    } ")

            ' Label text uses the tree font at 4px smaller. VB evaluates "-" before "&", so a
            ' fontSize of 14 yields "font-size:10px".
            appendToStringBuilder(True, sb, " .ezvlabel{ ")
            appendToStringBuilder(True, sb, "    margin-left:8px;")
            appendToStringBuilder(True, sb, "    font-family:" & ezfpFontsCollection(".folder-tag-tree-font").fontName & ", Arial, sans-serif !important; ")
            appendToStringBuilder(True, sb, "    font-weight:" & ezfpFontsCollection(".folder-tag-tree-font").fontWeight & " !important; ")
            appendToStringBuilder(True, sb, "    font-size:" & ezfpFontsCollection(".folder-tag-tree-font").fontSize - 4 & "px !important; ")
            appendToStringBuilder(True, sb, " }")

            ' The tree container receives the tree font at its full size and a second [BACKGROUND]
            ' placeholder, so the chosen background applies both to the page body and to the list
            ' itself.
            appendToStringBuilder(True, sb, "    ul.fancytree-container { ")
            appendToStringBuilder(True, sb, "    font-family:" & ezfpFontsCollection(".folder-tag-tree-font").fontName & ", Arial, sans-serif !important; ")
            appendToStringBuilder(True, sb, "    font-weight:" & ezfpFontsCollection(".folder-tag-tree-font").fontWeight & " !important; ")
            appendToStringBuilder(True, sb, "    font-size:" & ezfpFontsCollection(".folder-tag-tree-font").fontSize & "px !important; ")
            appendToStringBuilder(True, sb, "    border:0 !important; ")
            If bypassBackgroundPattern = False Then
                appendToStringBuilder(True, sb, "[BACKGROUND]")
            Else
                appendToStringBuilder(True, sb, "    background-image: none;")
            End If
            appendToStringBuilder(True, sb, "    } ")

            ' Adds 6px between each node's icon and its title text.
            appendToStringBuilder(True, sb, "    span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      padding-left: 6px !important; ")
            appendToStringBuilder(True, sb, "    } ")


            ' Gives the loading status node and each of the ten ezfpcustom* node types the page
            ' font colour for their titles. These selectors carry three classes, so the selected
            ' and hover title rules below need !important to beat them.
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-statusnode-loading > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomcategory > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfavorite > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfavoritefolders > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomplaylist > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomquickaccess > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomsearch > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomrecentsearch > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomslideshow > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfolder > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomtag > span.fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageFontColor + "; ")
            appendToStringBuilder(True, sb, "    } ")

            ' The selector span.fancytree-selected .fancytree-title is less specific than the
            ' per-type title rules above, so !important is what lets the highlight text colour
            ' show on selected nodes.
            appendToStringBuilder(True, sb, "    span.fancytree-selected .fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageHighlightForecolor + " !important; ")
            appendToStringBuilder(True, sb, "    } ")

            ' Uses the same !important reasoning as the selected rule, so that hovered titles of
            ' any node type switch to the highlight text colour.
            appendToStringBuilder(True, sb, "    span.fancytree-node:hover .fancytree-title { ")
            appendToStringBuilder(True, sb, "      color: #" + g_programColors.cPageHighlightForecolor + " !important; ")
            appendToStringBuilder(True, sb, "    } ")

            ' This second block for ul.fancytree-container merges with the earlier one through the
            ' cascade, adding the page background colour beneath any background image.
            appendToStringBuilder(True, sb, "    ul.fancytree-container { ")
            appendToStringBuilder(True, sb, "      width: 200; ")
            appendToStringBuilder(True, sb, "      height: 200; ")
            appendToStringBuilder(True, sb, "      background-color:#" & g_programColors.cPageBackcolor & ";")
            appendToStringBuilder(True, sb, "    } ")

            ' Each icon URL gets a query string from getRnd, so every regeneration produces a
            ' different URL and the browser does not reuse a cached image for it. The loading node
            ' borrows the folder icon, favoritefolders shares the favorite icon, and recentsearch
            ' shares the search icon.
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-statusnode-loading > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-folder.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomcategory > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-category.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfavorite > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-favorite.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfavoritefolders > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-favorite.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomplaylist > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-playlist.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomquickaccess > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-quickaccess.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomsearch > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-search.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomrecentsearch > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-search.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomslideshow > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-slideshow.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomfolder > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-folder.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")
            appendToStringBuilder(True, sb, "    span.fancytree-node.ezfpcustomtag > span.fancytree-icon { ")
            appendToStringBuilder(True, sb, "      background-image: url('../../../graphics/tree-tag.png?" & getRnd(1000, True) & "') !important; ")
            appendToStringBuilder(True, sb, "      background-position: 0 0 !important; ")
            appendToStringBuilder(True, sb, "    } ")

            ' Selected nodes get the highlight fill and a border from calcHighlightBorder. No
            ' !important is used here, so the hover rule below overrides the fill on a selected
            ' node that is not active.
            appendToStringBuilder(True, sb, "    .fancytree-container.fancytree-treefocus span.fancytree-node.fancytree-selected,")
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-selected,")
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-selected:hover{")
            appendToStringBuilder(True, sb, "    background-color: " & selBackColor & ";")
            appendToStringBuilder(True, sb, "    border-color: " & selBorderColor & ";")
            appendToStringBuilder(True, sb, "    }")

            ' Active nodes use !important. A hovered active node matches
            ' span.fancytree-node.fancytree-active:hover, which outranks
            ' span.fancytree-node:hover, so it keeps the highlight instead of the hover colour.
            appendToStringBuilder(True, sb, "    .fancytree-container.fancytree-treefocus span.fancytree-node.fancytree-active,")
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-active,")
            appendToStringBuilder(True, sb, "    span.fancytree-node.fancytree-active:hover{")
            appendToStringBuilder(True, sb, "    background-color: " & actBackColor & " !important;")
            appendToStringBuilder(True, sb, "    border-color: " & focBackColor & " !important;")
            appendToStringBuilder(True, sb, "    }")

            ' Hovering paints both the fill and the border in the hover shade, so no separate
            ' border outline shows.
            appendToStringBuilder(True, sb, "    span.fancytree-node:hover {")
            appendToStringBuilder(True, sb, "    background-color: " & hoverBackColor & " !important;")
            appendToStringBuilder(True, sb, "    border-color: " & hoverBackColor & " !important;")
            appendToStringBuilder(True, sb, "    }")

            ' This applies only while the tree container holds keyboard focus
            ' (fancytree-treefocus), and it outlines the focused node in the highlight colour.
            appendToStringBuilder(True, sb, "    .fancytree-container.fancytree-treefocus span.fancytree-node.fancytree-focused {")
            appendToStringBuilder(True, sb, "    border-color: " & focBackColor & ";")
            appendToStringBuilder(True, sb, "    }")

            ' This URL is relative to the skin folder, so loading.gif must sit next to the
            ' generated CSS files.
            appendToStringBuilder(True, sb, "    .fancytree-loading span.fancytree-expander,")
            appendToStringBuilder(True, sb, "    .fancytree-loading span.fancytree-expander:hover,")
            appendToStringBuilder(True, sb, "    .fancytree-statusnode-wait span.fancytree-icon,")
            appendToStringBuilder(True, sb, "    .fancytree-statusnode-wait span.fancytree-icon:hover {")
            appendToStringBuilder(True, sb, "      background-image: url('loading.gif'); ")
            appendToStringBuilder(True, sb, "    }")

            ' Forces selected nodes back to upright text.
            appendToStringBuilder(True, sb, "    .fancytree-node.fancytree-selected {")
            appendToStringBuilder(True, sb, "    font-style: normal;")
            appendToStringBuilder(True, sb, "    }")

            ' Draws a downward triangle, 10px wide and 6px tall, pinned to the top-right corner. A
            ' zero-size box with only the top border coloured renders as that triangle, in the
            ' header text colour.
            appendToStringBuilder(True, sb, "    .fancytreecollapse {")
            appendToStringBuilder(True, sb, "    cursor:pointer;")
            appendToStringBuilder(True, sb, "    position:absolute; right:8px; top:8px;")
            appendToStringBuilder(True, sb, "    width: 0; ")
            appendToStringBuilder(True, sb, "    height: 0; ")
            appendToStringBuilder(True, sb, "    border-style: solid; ")
            appendToStringBuilder(True, sb, "    border-width: 6px 5px 0 5px; ")
            appendToStringBuilder(True, sb, "    border-color: #" + g_programColors.cPageHdrForecolor + " transparent transparent transparent; ")
            appendToStringBuilder(True, sb, "    }")

            ' Mirrors the collapse marker: only the bottom border is coloured, so the triangle
            ' points upward.
            appendToStringBuilder(True, sb, "    .fancytreeexpand {")
            appendToStringBuilder(True, sb, "    cursor:pointer;")
            appendToStringBuilder(True, sb, "    position:absolute; right:8px; top:8px;")
            appendToStringBuilder(True, sb, "    width: 0; ")
            appendToStringBuilder(True, sb, "    height: 0; ")
            appendToStringBuilder(True, sb, "    border-style: solid; ")
            appendToStringBuilder(True, sb, "    border-width: 0 5px 6px 5px; ")
            appendToStringBuilder(True, sb, "    border-color: transparent transparent #" + g_programColors.cPageHdrForecolor + " transparent; ")
            appendToStringBuilder(True, sb, "    }")

            ' The same built text is written twice with a different background substitution. If
            ' bypassBackgroundPattern was set, Replace finds no placeholder and both writes are
            ' identical.
            QuickWriteFile(LocalAppDataFolder & "\plugins\fancytree\skin-eazyflixpix\ui.fancytree.eazyflixpix.css", sb.ToString.Replace("[BACKGROUND]", cdStrings(0)), False, False)
            QuickWriteFile(LocalAppDataFolder & "\plugins\fancytree\skin-eazyflixpix\ui.fancytree.eazyflixpix1.css", sb.ToString.Replace("[BACKGROUND]", cdStrings(1)), False, False)
            ' Empties and drops the builder once both files are on disk.
            sb.Clear()
            sb = Nothing

            ' The pages are changed live only when the caller forced an update and initial loading
            ' is complete. Otherwise only the files on disk change.
            If forceupdatepage = True And bLoadInitComplete Then
                ' Any exception while scripting or refreshing the pages is swallowed, which skips
                ' the remaining calls but leaves both newly written CSS files in place.
                Try
                    ' The path is resolved relative to each hosted page, which sits in a folder
                    ' beside plugins. The random query string makes the reloaded sheet a new URL.
                    execJSScript(wbFolderVids, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix1.css?" & getRnd(1000, True) & "');")
                    execJSScript(wbFolderPics, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix1.css?" & getRnd(1000, True) & "');")
                    execJSScript(wbTagsVids, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css?" & getRnd(1000, True) & "');")
                    ' Each tag page gets doToggleTagPageBackground right after its stylesheet is
                    ' swapped: argument 2 follows the video tags page and 3 follows the picture
                    ' tags page.
                    doToggleTagPageBackground(2)
                    execJSScript(wbTagsPics, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css?" & getRnd(1000, True) & "');")
                    doToggleTagPageBackground(3)

                    ' The settings form's folder trees load the plain eazyflixpix.css variant, not
                    ' the "1" variant used by the main folder trees.
                    execJSScript(frmSettings.wbSettingsFolderVids, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css?" & getRnd(1000, True) & "');")
                    execJSScript(frmSettings.wbSettingsFolderPics, "loadStyleSheet('../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css?" & getRnd(1000, True) & "');")

                    ' With smooth scrolling enabled, each page's scroll styling is updated with
                    ' the same three colours the body rule uses for the scrollbar track, edges and
                    ' face.
                    If frmSettings.chkSmoothScrolling.Checked = True Then
                        execJSScript(wbFolderVids, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                        execJSScript(wbFolderPics, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                        execJSScript(wbTagsVids, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                        execJSScript(wbTagsPics, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")

                        execJSScript(frmSettings.wbSettingsFolderVids, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                        execJSScript(frmSettings.wbSettingsFolderPics, "updateNiceScrollCSS('" & g_highlightColor & "', '" & actBorderColor & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                    End If


                    ' The settings browser controls are refreshed after their sheets are injected;
                    ' the main form's pages are not refreshed here.
                    frmSettings.wbSettingsFolderVids.Refresh()
                    frmSettings.wbSettingsFolderPics.Refresh()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
#End Region

#End Region


End Class
