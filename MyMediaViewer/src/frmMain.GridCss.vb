' Generates the stylesheet that themes a SlickGrid list shown in an embedded web browser, saves it
' as a per-grid CSS file under the local application data folder, and can ask the open page to
' reload it. doCreateEZFPGridCustomCSS first copies the page theme colors into the list-row color
' fields of g_programColors. It then derives border and hover shades from them with
' calcHighlightBorder and joins every rule into one StringBuilder, which QuickWriteFile writes
' out. The typ argument chooses the file name suffix, the column settings consulted and which
' browser is refreshed: 1 goes with WebBrowser1 and the video grid, and 2 goes with WebBrowser2
' and the picture grid.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports SharpCompress
Imports System.Drawing.Drawing2D
Imports MetadataExtractor
Imports System.Random
Imports MediaInfoDotNet
Imports MediaInfoDotNet.Models
Imports System.Data.Entity
Imports System.Security
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Text.Encoding
Imports SharpCompress.Common

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Methods"

#Region "Create Custom Grid CSS file"

    'Create the CSS file used to control the colors of the listview
    Sub doCreateEZFPGridCustomCSS(updatepage As Boolean, typ As Integer)

        ' typ 1 or 2 selects a grid; any other value still writes a file named with that number,
        ' but it adds no padding-top line and refreshes no page. These six assignments replace
        ' whatever row colors were held before, so list rows always follow the page background,
        ' font and highlight colors, and odd and even rows share one base color. The color fields
        ' hold hex text without a leading '#', and the CSS lines below add it.
        g_programColors.cMovieListRow = g_programColors.cPageBackcolor
        g_programColors.cMovieListRowHighlight = g_programColors.cPageBackcolor
        g_programColors.cMovieListRowForecolor = g_programColors.cPageFontColor
        g_programColors.cMovieListRowHighlightForecolor = g_programColors.cPageFontColor
        g_programColors.cMovieListRowSelected = g_programColors.cPageHighlight
        g_programColors.cMovieListRowSelectedForecolor = g_programColors.cPageHighlightForecolor

        ' Alpha used for the selected-cell background when the translucent form is written; 0.70
        ' lets 30% of what lies beneath show through.
        Dim selectedRowTransparency As String = "0.70"
        Dim myCSS As New StringBuilder
        ' Three shades derived from theme colors by calcHighlightBorder and turned into CSS color
        ' text by ColorTranslator.ToHtml. movieListRowHighlightBorder never goes into the
        ' stylesheet; it is only passed to updateNiceScrollCSS at the end. movieListBorder
        ' outlines each row, and movieListOverallBorder draws the grid's top line, the header
        ' underline, the header column separators and the menu button divider.
        Dim movieListRowHighlightBorder As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
        Dim movieListBorder As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cMovieListRow, Nothing, 40, True))
        Dim movieListOverallBorder As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 30, False))

        'Container
        'Slick grid requires position to be something else other than static
        appendToStringBuilder(True, myCSS, "        #gridcontainer { ")
        ' With absolute positioning and all four offsets at 0, the container stretches to fill its
        ' positioned ancestor, which gives the grid a definite size to lay out in.
        appendToStringBuilder(True, myCSS, "          margin: 0; ")
        appendToStringBuilder(True, myCSS, "          padding: 0; ")
        appendToStringBuilder(True, myCSS, "          position: absolute; ")
        appendToStringBuilder(True, myCSS, "          top: 0; ")
        appendToStringBuilder(True, myCSS, "          left: 0; ")
        appendToStringBuilder(True, myCSS, "          right: 0; ")
        appendToStringBuilder(True, myCSS, "          bottom: 0; ")
        appendToStringBuilder(True, myCSS, "        } ")
        appendToStringBuilder(True, myCSS, "        .gridcontainer-border { ")
        appendToStringBuilder(True, myCSS, "         border-top: 1px solid " & movieListOverallBorder & " !important; ")
        appendToStringBuilder(True, myCSS, "        } ")

        'Hide
        appendToStringBuilder(True, myCSS, "    .reallyHidden{ ")
        ' Because of !important, this hiding wins over any non-important display value, including
        ' inline styles and the inline-block rules later in this sheet.
        appendToStringBuilder(True, myCSS, "         display: none !important;")
        appendToStringBuilder(True, myCSS, "    }")
        ' Widget elements matched here take the page background and font colors, so they blend
        ' into the page instead of keeping a separate theme look.
        appendToStringBuilder(True, myCSS, "    .ui-state-default, .ui-widget-content .ui-state-default, .ui-widget-header .ui-state-default{ ")
        appendToStringBuilder(True, myCSS, "         background: #" & g_programColors.cPageBackcolor & ";")
        appendToStringBuilder(True, myCSS, "         color:#" & g_programColors.cPageFontColor & ";")
        appendToStringBuilder(True, myCSS, "         border: none; ")
        appendToStringBuilder(True, myCSS, "         font-family: Tahoma, Calibri, Verdana, Geneva, sans-serif; ")
        appendToStringBuilder(True, myCSS, "         font-size: 9pt; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Column Header
        appendToStringBuilder(True, myCSS, "    .slick-header-columns{ ")
        ' The header strip itself has no background. Each column below paints its own, and the
        ' !important flags override background colors and images set by other stylesheets.
        appendToStringBuilder(True, myCSS, "         background: none;")
        appendToStringBuilder(True, myCSS, "         border-bottom: 1px solid " & movieListOverallBorder & " !important; ")
        appendToStringBuilder(True, myCSS, "    }")
        appendToStringBuilder(True, myCSS, "    .slick-header-column{ ")
        appendToStringBuilder(True, myCSS, "         background-color: #" & g_programColors.cPageHdrBackcolor & " !important; ")
        appendToStringBuilder(True, myCSS, "         color: #" & g_programColors.cPageHdrForecolor & "; ")
        appendToStringBuilder(True, myCSS, "         background-image: none !important;")
        appendToStringBuilder(True, myCSS, "         border-right: 1px solid " & movieListOverallBorder & " !important; ")
        ' With content-box sizing, the width given to each header column excludes its border, so
        ' the 1px separator is added outside that width.
        appendToStringBuilder(True, myCSS, "         box-sizing: content-box !important; ")
        appendToStringBuilder(True, myCSS, "    }")
        appendToStringBuilder(True, myCSS, "    .header-sorted-column{ ")
        appendToStringBuilder(True, myCSS, "         color: #" & g_programColors.cPageHdrSelected & " !important; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Grid odd row format
        appendToStringBuilder(True, myCSS, "    .odd.slick-row{ ")
        ' Two background-color declarations follow each other here, and the browser keeps the last
        ' one it understands. Where rgba is supported, the row shows translucent black over the
        ' page; elsewhere the hex row color, which is the page background after the assignments at
        ' the top, is the fallback.
        appendToStringBuilder(True, myCSS, "         background-color: #" & g_programColors.cMovieListRow & "; ")
        appendToStringBuilder(True, myCSS, "         background-color: rgba(0, 0, 0, 0.2); ")
        appendToStringBuilder(True, myCSS, "         color: #" & g_programColors.cMovieListRowForecolor & "; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Grid even row format
        appendToStringBuilder(True, myCSS, "    .even.slick-row{ ")
        ' Even rows use the same pattern as odd rows. Since both rgba values are identical, odd
        ' and even rows look alike wherever rgba is supported.
        appendToStringBuilder(True, myCSS, "         background-color: #" & g_programColors.cMovieListRowHighlight & "; ")
        appendToStringBuilder(True, myCSS, "         background-color: rgba(0, 0, 0, 0.2); ")
        appendToStringBuilder(True, myCSS, "         color: #" & g_programColors.cMovieListRowHighlightForecolor & "; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Grid selected row
        appendToStringBuilder(True, myCSS, "    .selected.slick-cell{ ")
        ' The solid selected color is always written. When g_ezfppagebackground is anything other
        ' than "none", a translucent declaration follows and overrides it. For example, a selected
        ' color of 3366CC gives rgba(51, 102, 204, 0.70).
        appendToStringBuilder(True, myCSS, "         background-color: #" & g_programColors.cMovieListRowSelected & "; ")
        If Not g_ezfppagebackground = "none" Then
            Dim c As Color = ColorTranslator.FromHtml("#" & g_programColors.cMovieListRowSelected)
            appendToStringBuilder(True, myCSS, "         background-color: rgba(" & c.R.ToString & ", " & c.G.ToString & ", " & c.B.ToString & ", " & selectedRowTransparency & "); ")
        End If
        appendToStringBuilder(True, myCSS, "         color: #" & g_programColors.cMovieListRowSelectedForecolor & "; ")
        appendToStringBuilder(True, myCSS, "         font-weight:600; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Row Border
        appendToStringBuilder(True, myCSS, "    .slick-row{ ")
        ' Every row gets a 1px outline in a shade derived from the row color at strength 40.
        appendToStringBuilder(True, myCSS, "         border: 1px solid " & movieListBorder & "; ")
        appendToStringBuilder(True, myCSS, "    }")

        'Cell Border and padding
        appendToStringBuilder(True, myCSS, "    .slick-cell{ ")
        ' Cell separators use a weaker shade of the row color (15) than the row outline (40). The
        ' same value is computed twice, once for the right border and once for the bottom border
        ' color.
        appendToStringBuilder(True, myCSS, "         border-right: 1px solid " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cMovieListRow, Nothing, 15, True)) & "; ")
        appendToStringBuilder(True, myCSS, "         border-bottom-color: " & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cMovieListRow, Nothing, 15, True)) & "; ")

        ' Cell top padding depends on whether the chosen grid's "thumbnail" column is visible: 6px
        ' when it is, and 0px otherwise. Any other typ adds no padding line, so the grid's own
        ' padding stays in effect.
        Select Case typ
            Case 1
                If g_videoGridColumnParams("thumbnail").columnVisibility = "visible" Then
                    appendToStringBuilder(True, myCSS, "         padding-top:6px; ")
                Else
                    appendToStringBuilder(True, myCSS, "         padding-top:0px; ")
                End If
            Case 2
                If g_pictureGridColumnParams("thumbnail").columnVisibility = "visible" Then
                    appendToStringBuilder(True, myCSS, "         padding-top:6px; ")
                Else
                    appendToStringBuilder(True, myCSS, "         padding-top:0px; ")
                End If
        End Select

        ' Closes the .slick-cell rule opened above. It must come after the Select Case so that the
        ' padding line lands inside the rule.
        appendToStringBuilder(True, myCSS, "    }")

        appendToStringBuilder(True, myCSS, "    .gimage-cell{ ")
        ' This rule comes later than .slick-cell and has the same specificity. On an element that
        ' carries both classes, its 8px replaces the 6px or 0px set above.
        appendToStringBuilder(True, myCSS, "     padding-top:8px; ")
        appendToStringBuilder(True, myCSS, "     padding-bottom:0px; ")
        appendToStringBuilder(True, myCSS, "    } ")

        appendToStringBuilder(True, myCSS, "    .gimage{ ")
        appendToStringBuilder(True, myCSS, "     border:none !important;")
        ' Thumbnails are scaled to a fixed 141px height with auto width, so they keep their aspect
        ' ratio, and wider images take more horizontal room.
        appendToStringBuilder(True, myCSS, "     height:141px;")
        appendToStringBuilder(True, myCSS, "     width:auto;")
        appendToStringBuilder(True, myCSS, "     vertical-align:middle;")
        appendToStringBuilder(True, myCSS, "    } ")


        appendToStringBuilder(True, myCSS, "    .gimage-container{ ")
        appendToStringBuilder(True, myCSS, "     overflow:hidden; ")
        ' The *display:inline and zoom:1 pair is the old Internet Explorer inline-block hack;
        ' browsers that follow the standard ignore the star-prefixed property. The container
        ' shrink-wraps its image, clips any overflow, and is positioned relative so that
        ' absolutely placed children are offset from its own corner.
        appendToStringBuilder(True, myCSS, "     display:inline-block; zoom:1; *display:inline; ")
        appendToStringBuilder(True, myCSS, "     border: 1px solid #" & getImageBorderColor() & "; ")
        appendToStringBuilder(True, myCSS, "     position:relative;  ")
        appendToStringBuilder(True, myCSS, "     width:auto; ")
        appendToStringBuilder(True, myCSS, "     height:94%; ")
        appendToStringBuilder(True, myCSS, "    } ")

        appendToStringBuilder(True, myCSS, "    .gimage-np{ ")
        ' Pins the element 4px down and 3px in from its positioned container's top-left corner;
        ' !important overrides other top or left values.
        appendToStringBuilder(True, myCSS, "     top:4px !important; ")
        appendToStringBuilder(True, myCSS, "     left:3px !important; ")
        appendToStringBuilder(True, myCSS, "    } ")

        'Grid row hover
        Dim bdrColor As Color = calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 30, True)
        ' The hover shade is derived from the page background at strength 30. The solid color is
        ' the fallback, and the rgba form at 40% opacity overrides it where supported. Both carry
        ' !important so they win over non-important backgrounds on the same element.
        appendToStringBuilder(True, myCSS, "    .ezfp-row-hover{ ")
        appendToStringBuilder(True, myCSS, "         background-color: " & ColorTranslator.ToHtml(bdrColor) & " !important; ")
        appendToStringBuilder(True, myCSS, "         background-color: rgba(" & CType(bdrColor.R, String) & ", " & CType(bdrColor.G, String) & ", " & CType(bdrColor.B, String) & ", 0.4) !important; ")
        appendToStringBuilder(True, myCSS, "    }")


        'CSS for stars in grid
        appendToStringBuilder(True, myCSS, "    .vro{ ")
        ' .vro, .vrf and .vrh are 14x13 inline blocks that each show one non-repeating star image
        ' (on, off or half) with a pointer cursor. Relative URLs in a stylesheet resolve against
        ' the sheet's own location in plugins/slickgrid, so ../../graphics points at a graphics
        ' folder beside plugins. The getRnd query value changes the image URL whenever it differs
        ' from the last build, so the browser does not reuse a cached copy.
        appendToStringBuilder(True, myCSS, "         display:inline-block; zoom:1; *display:inline; ")
        appendToStringBuilder(True, myCSS, "         width:14px; ")
        appendToStringBuilder(True, myCSS, "         height:13px; ")
        appendToStringBuilder(True, myCSS, "         padding-bottom:4px; ")
        appendToStringBuilder(True, myCSS, "         vertical-align:middle; ")
        appendToStringBuilder(True, myCSS, "         cursor:pointer; ")
        appendToStringBuilder(True, myCSS, "         background:url(""../../graphics/ostar-on.png?" & getRnd(1000) & """) no-repeat;")
        appendToStringBuilder(True, myCSS, "    }")

        appendToStringBuilder(True, myCSS, "    .vrf{ ")
        appendToStringBuilder(True, myCSS, "         display:inline-block; zoom:1; *display:inline; ")
        appendToStringBuilder(True, myCSS, "         width:14px; ")
        appendToStringBuilder(True, myCSS, "         height:13px; ")
        appendToStringBuilder(True, myCSS, "         padding-bottom:4px; ")
        appendToStringBuilder(True, myCSS, "         vertical-align:middle; ")
        appendToStringBuilder(True, myCSS, "         cursor:pointer; ")
        appendToStringBuilder(True, myCSS, "         background:url(""../../graphics/ostar-off.png?" & getRnd(1000) & """) no-repeat;")
        appendToStringBuilder(True, myCSS, "    }")

        appendToStringBuilder(True, myCSS, "    .vrh{ ")
        appendToStringBuilder(True, myCSS, "         display:inline-block; zoom:1; *display:inline; ")
        appendToStringBuilder(True, myCSS, "         width:14px; ")
        appendToStringBuilder(True, myCSS, "         height:13px; ")
        appendToStringBuilder(True, myCSS, "         padding-bottom:4px; ")
        appendToStringBuilder(True, myCSS, "         vertical-align:middle; ")
        appendToStringBuilder(True, myCSS, "         cursor:pointer; ")
        appendToStringBuilder(True, myCSS, "         background:url(""../../graphics/ostar-half.png?" & getRnd(1000) & """) no-repeat;")
        appendToStringBuilder(True, myCSS, "    }")


        'Classes to align columns
        appendToStringBuilder(True, myCSS, "    .cell-align-right{ ")
        ' Alignment helpers that a cell can carry to override the default text alignment of its
        ' column.
        appendToStringBuilder(True, myCSS, "         text-align:right; ")
        appendToStringBuilder(True, myCSS, "    }")
        appendToStringBuilder(True, myCSS, "    .cell-align-left{ ")
        appendToStringBuilder(True, myCSS, "         text-align:left; ")
        appendToStringBuilder(True, myCSS, "    }")
        appendToStringBuilder(True, myCSS, "    .cell-align-center{ ")
        appendToStringBuilder(True, myCSS, "         text-align:center; ")
        appendToStringBuilder(True, myCSS, "    }")

        'column header menu
        appendToStringBuilder(True, myCSS, "              .slick-header-menu { ")
        ' The dropdown menu for column headers. padding is declared twice in this rule, and the
        ' later 2px wins. Absolute positioning with z-index 20 lifts the menu above the grid rows.
        appendToStringBuilder(True, myCSS, "                border: 1px solid #000000; ")
        appendToStringBuilder(True, myCSS, "                background-color: #" & g_programColors.cMenuBackcolor & " !important; ")
        appendToStringBuilder(True, myCSS, "                color: #" & g_programColors.cMenuForecolor & " !important; ")
        appendToStringBuilder(True, myCSS, "                padding: 5px; ")
        appendToStringBuilder(True, myCSS, "                min-width: 100px; ")
        appendToStringBuilder(True, myCSS, "                z-index: 20; ")
        appendToStringBuilder(True, myCSS, "                position: absolute;  ")
        appendToStringBuilder(True, myCSS, "                display:inline-block; zoom:1; *display:inline;  ")
        appendToStringBuilder(True, myCSS, "                margin: 0;  ")
        appendToStringBuilder(True, myCSS, "                padding: 2px;  ")
        appendToStringBuilder(True, myCSS, "                cursor: default;")
        appendToStringBuilder(True, myCSS, "                font-family: Tahoma, Calibri, Verdana, Geneva, sans-serif; ")
        appendToStringBuilder(True, myCSS, "                font-size: 9pt; ")
        appendToStringBuilder(True, myCSS, "              } ")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuitem-spacer { ")
        ' The menu spacer draws as a divider line with 4px gaps above and below it, in a shade
        ' derived from the menu back color.
        appendToStringBuilder(True, myCSS, "                border-bottom: 1px solid " & ColorTranslator.ToHtml(calcHighlightBorder("#" & g_programColors.cMenuBackcolor, Nothing, 40, False)) & " !important; ")
        appendToStringBuilder(True, myCSS, "                margin-top: 4px; ")
        appendToStringBuilder(True, myCSS, "                margin-bottom: 4px; ")
        appendToStringBuilder(True, myCSS, "              } ")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuitem { ")
        appendToStringBuilder(True, myCSS, "                padding: 4px 8px 4px 4px; ")
        ' A transparent 1px border keeps each item the same size when the hover rule colors that
        ' border, so the menu does not shift under the pointer.
        appendToStringBuilder(True, myCSS, "                border: 1px solid transparent; ")
        appendToStringBuilder(True, myCSS, "                list-style: none;  ")
        appendToStringBuilder(True, myCSS, "                margin: 0;  ")
        appendToStringBuilder(True, myCSS, "                cursor: pointer;")
        appendToStringBuilder(True, myCSS, "              } ")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuitem:hover { ")
        appendToStringBuilder(True, myCSS, "                border-color: " & ColorTranslator.ToHtml(calcHighlightBorder("#" & g_programColors.cMenuBackcolor, Nothing, 40, False)) & "; ")
        ' Hover gives the item a border at strength 40 and a background at strength 20, both
        ' derived from the menu back color.
        appendToStringBuilder(True, myCSS, "                background-color: " & ColorTranslator.ToHtml(calcHighlightBorder("#" & g_programColors.cMenuBackcolor, Nothing, 20, True)) & "; ")
        appendToStringBuilder(True, myCSS, "              } ")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuitem-disabled { ")
        ' Disabled items cancel the hover look with a transparent border and an inherited
        ' background, both marked !important so they beat the :hover rule. A second rule for the
        ' same class further down adds the dimmed text color, and the two rules combine.
        appendToStringBuilder(True, myCSS, "                border-color: transparent !important; ")
        appendToStringBuilder(True, myCSS, "                background: inherit !important; ")
        appendToStringBuilder(True, myCSS, "              } ")
        appendToStringBuilder(True, myCSS, "              .slick-header-menubutton ")
        appendToStringBuilder(True, myCSS, "              {  ")
        appendToStringBuilder(True, myCSS, "              position: absolute;  ")
        appendToStringBuilder(True, myCSS, "              right: 0;  ")
        appendToStringBuilder(True, myCSS, "              top: 0;  ")
        appendToStringBuilder(True, myCSS, "              bottom: 0;  ")
        appendToStringBuilder(True, myCSS, "              width: 20px;  ")
        appendToStringBuilder(True, myCSS, "              background-repeat: no-repeat;  ")
        appendToStringBuilder(True, myCSS, "              background-position: center center;  ")
        appendToStringBuilder(True, myCSS, "              background-image: url(""../../graphics/menu-down.png?" & getRnd(1000) & """);  ")
        appendToStringBuilder(True, myCSS, "              cursor: pointer;  ")
        ' The header menu button is hidden by default. The next rule shows it only while its
        ' column is hovered or is the active column.
        appendToStringBuilder(True, myCSS, "              display: none;  ")
        appendToStringBuilder(True, myCSS, "              border-left: 1px solid " & movieListOverallBorder & ";")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              ")
        appendToStringBuilder(True, myCSS, "              .slick-header-column:hover > .slick-header-menubutton,.slick-header-column-active .slick-header-menubutton ")
        appendToStringBuilder(True, myCSS, "              {  ")
        appendToStringBuilder(True, myCSS, "              display:inline-block; zoom:1; *display:inline;")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuicon ")
        appendToStringBuilder(True, myCSS, "              {  ")
        appendToStringBuilder(True, myCSS, "                 display:inline-block; zoom:1; *display:inline;  ")
        appendToStringBuilder(True, myCSS, "                 width: 16px;  ")
        appendToStringBuilder(True, myCSS, "                 height: 16px;  ")
        appendToStringBuilder(True, myCSS, "                 vertical-align: middle;  ")
        appendToStringBuilder(True, myCSS, "                 margin-right: 12px;  ")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              .slick-header-menucontent ")
        appendToStringBuilder(True, myCSS, "              {  ")
        appendToStringBuilder(True, myCSS, "                 display:inline-block; zoom:1; *display:inline;  ")
        appendToStringBuilder(True, myCSS, "                 vertical-align: middle;")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              .slick-header-menuitem-disabled {  ")
        ' Disabled menu text uses a strong shade (60) derived from the menu fore color, so it
        ' reads as dimmed next to enabled items.
        appendToStringBuilder(True, myCSS, "                 color: " & ColorTranslator.ToHtml(calcHighlightBorder("#" & g_programColors.cMenuForecolor, Nothing, 60, True)) & ";")
        appendToStringBuilder(True, myCSS, "              }")

        appendToStringBuilder(True, myCSS, "              .icon-sort-asc {  ")
        ' The sort icons are zero-size boxes whose borders form a triangle. With only the bottom
        ' border colored, widths of 0 5px 8.7px 5px give an upward triangle 10px wide and 8.7px
        ' tall, close to equilateral since 10 × √3 / 2 ≈ 8.66.
        appendToStringBuilder(True, myCSS, "                 width: 0; ")
        appendToStringBuilder(True, myCSS, "                 height: 0; ")
        appendToStringBuilder(True, myCSS, "                 border-style: solid; ")
        appendToStringBuilder(True, myCSS, "                 border-width: 0 5px 8.7px 5px; ")
        appendToStringBuilder(True, myCSS, "                 border-color: transparent transparent #" & g_programColors.cMenuForecolor & " transparent; ")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              .icon-sort-desc {  ")
        appendToStringBuilder(True, myCSS, "                 width: 0; ")
        appendToStringBuilder(True, myCSS, "                 height: 0; ")
        appendToStringBuilder(True, myCSS, "                 border-style: solid; ")
        appendToStringBuilder(True, myCSS, "                 border-width: 8.7px 5px 0 5px; ")
        ' The descending icon colors only the top border, so the same triangle points downward.
        appendToStringBuilder(True, myCSS, "                 border-color: #" & g_programColors.cMenuForecolor & " transparent transparent transparent; ")
        appendToStringBuilder(True, myCSS, "              }")
        appendToStringBuilder(True, myCSS, "              .icon-none {  ")
        appendToStringBuilder(True, myCSS, "                 width: 0; ")
        appendToStringBuilder(True, myCSS, "                 height: 0; ")
        appendToStringBuilder(True, myCSS, "                 border-style: solid; ")
        appendToStringBuilder(True, myCSS, "                 border-width: 8.7px 5px 0 5px; ")
        ' The icon-none class matches the size of the sort icons but is fully transparent, so
        ' unsorted entries keep the same spacing.
        appendToStringBuilder(True, myCSS, "                 border-color: transparent; ")
        appendToStringBuilder(True, myCSS, "              }")


        ' Writes one file per grid type; for example, typ 2 gives
        ' plugins\slickgrid\slick.grid.eazyflixpix.2.css under LocalAppDataFolder. The page
        ' reaches this same file through the relative path ../plugins/slickgrid.
        QuickWriteFile(LocalAppDataFolder & "\plugins\slickgrid\slick.grid.eazyflixpix." & typ & ".css", myCSS.ToString, False)
        ' Once its text has been written, the builder is cleared and released.
        myCSS.Clear()
        myCSS = Nothing

        'Reload the listview stylesheet in the browser
        If updatepage Then
            ' Any exception from the script calls is caught and discarded, so the method returns
            ' normally with the file already written. The first failure skips the remaining calls
            ' in the block.
            Try
                ' The stylesheet URL carries a getRnd query value so that the browser fetches the
                ' rewritten file instead of a cached copy whenever that value differs from the
                ' last load.
                If typ = 1 Then
                    execJSScript(WebBrowser1, "loadStyleSheet('../plugins/slickgrid/slick.grid.eazyflixpix." & typ & ".css?" & getRnd(1000) & "');")
                End If
                ' The picture grid is refreshed only while iImagePage equals IMAGE_PAGE_IMAGES; at
                ' other times the file is written but WebBrowser2 is not touched.
                If iImagePage = IMAGE_PAGE_IMAGES And typ = 2 Then
                    execJSScript(WebBrowser2, "loadStyleSheet('../plugins/slickgrid/slick.grid.eazyflixpix." & typ & ".css?" & getRnd(1000) & "');")
                End If

                ' Scrollbar colors are sent again only when smooth scrolling is checked on
                ' frmSettings. The arguments are g_highlightColor, the border shade derived from
                ' the header back color at the start, and the header back color with a '#' added.
                If frmSettings.chkSmoothScrolling.Checked Then
                    If typ = 1 Then
                        execJSScript(WebBrowser1, "updateNiceScrollCSS('" & g_highlightColor & "', '" & movieListRowHighlightBorder & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                    End If
                    If iImagePage = IMAGE_PAGE_IMAGES And typ = 2 Then
                        execJSScript(WebBrowser2, "updateNiceScrollCSS('" & g_highlightColor & "', '" & movieListRowHighlightBorder & "', '#" & g_programColors.cPageHdrBackcolor & "');")
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#End Region

End Class
