' Builds the HTML filter panels for the image and video views and implements the interface
' callbacks that show or hide detail fields and grid columns. Each panel method appends a fixed
' table of filter rows to the caller's StringBuilder. Each cell is handed to
' doCreateFilterControls with a media type (1 for images, 0 for videos) and an option list joined
' by UDELIM. Category options come from buildCategoryFolderFilterOptions. toggleDetailsField
' rewrites a comma-separated config list, updates the matching browser through JavaScript and
' raises a changed flag, while toggleGridField maps a column name to its id and current visibility
' before calling the grid toggle helper.
Imports MyMediaViewer.module1
Imports MyMediaViewer.module2

Imports System.Net.NetworkInformation
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports System.Security.Permissions
Imports System.Text
Imports System.Data.SqlServerCe

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen

    ''' <summary>
    ''' Emits five table rows, each with two controls except the last, which appends an empty cell
    ''' in place of a second control. Rating passes five &amp;nbsp; options, giving five entries
    ''' with blank text. Image categories are built with ID lookup on, so stored values are treated
    ''' as numeric category keys.
    ''' </summary>
    Private Sub doAddImageFilterPanel(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")
        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 1, "ezfp_filter_category_option", 2, "Category", buildCategoryFolderFilterOptions(module2.EZFPFilterCategoryFolder_Images.categories, True), False)
        doCreateFilterControls(vPageHTML, 1, "ezfp_filter_folder_option", 2, "Folder", "", True)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-filename", 1, "Filename", "", False)
        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-tags", 1, "Tags", "", False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-size-option", 2, "Filesize", "Small (&lt;= 200 KB)" & UDELIM & "Medium (&lt;= 1 MB)" & UDELIM & "Large (&gt;= 2 MB)", False)
        doCreateFilterControls(vPageHTML, 1, "ezfp_filter_imagesize_option", 2, "Image size", "Small (&lt;= 800 x 600)" & UDELIM & "Medium (&lt;= 1600 x 1200)" & UDELIM & "Large (&gt;= 2000 x 1800)", False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-rating-option", 3, "Rating", "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;", False)
        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-type-option", 2, "Type", module2.doBuildMediaFilterByFileType(1), False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 1, "ezfp-filter-orientation-option", 2, "Orientation", "Landscape" & UDELIM & "Portrait", False)
        vPageHTML.Append("<td></td>")

        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub

    ''' <summary>
    ''' Joins one entry per dictionary value with UDELIM, each as escaped text followed by a count
    ''' span. For example, "Cats" (4) and "Dogs" (2) give "Cats&lt;span
    ''' class='ezfp-dd-cnt'&gt;(4)&lt;/span&gt;" &amp; UDELIM &amp; "Dogs&lt;span
    ''' class='ezfp-dd-cnt'&gt;(2)&lt;/span&gt;". A null or empty dictionary yields an empty string.
    ''' </summary>
    Private Function buildCategoryFolderFilterOptions(ByVal _filter As Dictionary(Of String, CategoryFolderFilterCount), Optional ByVal doCategoryIDLookup As Boolean = False) As String
        Dim sb As New StringBuilder
        Dim x As Integer = 0
        sb.Append("")
        If Not IsNothing(_filter) AndAlso _filter.Count > 0 Then
            For Each v As CategoryFolderFilterCount In _filter.Values
                ' The delimiter goes before every entry after the first, even when that entry
                ' turns out blank, so blank entries still hold a position: three entries with the
                ' middle one blank give "A" & UDELIM & UDELIM & "C".
                If x > 0 Then
                    sb.Append(UDELIM)
                End If

                ' With lookup on, v.value is read as an integer key into the image category cache
                ' and overwritten with the category name; a missing key or a non-numeric value
                ' blanks it instead.
                If doCategoryIDLookup = True Then
                    Try
                        Dim rate As Integer = CInt(v.value)
                        If gEZFP_MediaFolderCache.g_imageCategoryLookup.ContainsKey(rate) Then
                            v.value = gEZFP_MediaFolderCache.g_imageCategoryLookup.Item(rate).category
                        Else
                            v.value = ""
                        End If
                    Catch ex As Exception
                        v.value = ""
                    End Try
                End If

                ' A blank value adds no text but has already produced its delimiter. UDELIM is
                ' stripped from the name so the option string still splits into the same number of
                ' entries.
                If v.value.Trim.Length > 0 Then
                    sb.Append(module2.EscapeHTML(v.value.Replace(UDELIM, "")))
                    sb.Append("<span class='ezfp-dd-cnt'>(" & v.count & ")</span>")
                End If
                x += 1
            Next
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Same layout as the image panel, but with media type 0, video rows for length, width and
    ''' bitrate, and categories used as stored, without ID lookup.
    ''' </summary>
    Private Sub doAddVideoFilterPanel(ByRef vPageHTML As StringBuilder)
        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")
        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp_filter_category_option", 2, "Category", buildCategoryFolderFilterOptions(module2.EZFPFilterCategoryFolder_Videos.categories, False), False)
        doCreateFilterControls(vPageHTML, 0, "ezfp_filter_folder_option", 2, "Folder", "", True)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-filename", 1, "Filename", "", False)
        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-tags", 1, "Tags", "", False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-size-option", 2, "Filesize", "Small (&lt;= 100 MB)" & UDELIM & "Medium (&lt;= 500 MB)" & UDELIM & "Large (&gt;= 1 GB)", False)
        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-length-option", 2, "Length", "Short (&lt;= 5 min)" & UDELIM & "Medium (&lt;= 10 min)" & UDELIM & "Long (&gt;= 30 min)", False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-width-option", 2, "Width", "Small (&lt;= 640)" & UDELIM & "Medium (&lt;= 1280)" & UDELIM & "Large (&gt;= 1920)", False)
        ' Kbps offers five ranges, so this list has five UDELIM-separated options against three
        ' for the other range filters.
        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-kbps-option", 2, "Kbps", "Low (&lt;= 1,000 kbps)" & UDELIM & "Medium (&lt;= 3,000 kbps)" & UDELIM & "High (&gt;= 6,000 kbps)" & UDELIM & "Higher (&gt;= 15,000 kbps)" & UDELIM & "Highest (&gt;= 30,000 kbps)", False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-rating-option", 3, "Rating", "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;" & UDELIM & "&nbsp;", False)
        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-type-option", 2, "Type", module2.doBuildMediaFilterByFileType(0), False)

        vPageHTML.Append("</tr>")
        vPageHTML.Append("<tr>")

        doCreateFilterControls(vPageHTML, 0, "ezfp-filter-orientation-option", 2, "Orientation", "Landscape" & UDELIM & "Portrait", False)
        vPageHTML.Append("<td></td>")

        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub


    ''' <summary>
    ''' Toggles a field in the "videodetailfields" (typ 0) or "imagedetailfields" (any other typ)
    ''' config list. If the field is absent it is appended and shown; if present, every exact
    ''' occurrence is removed and hidden. For "name,size", field "date" gives "name,size,date" with
    ''' .show(), and field "size" gives "name" with .hide().
    ''' </summary>
    Public Sub toggleDetailsField(ByVal typ As Integer, ByVal field As String) Implements module2.FormSnapToggleFullScreen.toggleDetailsField
        Dim showField As Boolean = True
        Dim _fields As String() = Split(module2.getConfigValueByParam(If(typ = 0, "video", "image") & "detailfields"), ",")
        Dim toggleIsOff As Boolean = False
        Dim newConfigStr As String = ""
        ' Matching is exact and case-sensitive, while the CSS class built below uses the
        ' lowercased field name.
        If Not _fields.Contains(field) Then
            toggleIsOff = True
        End If
        For Each _f As String In _fields
            If toggleIsOff = True Then
                ' showField is always True, so when turning a field on, every existing entry is
                ' copied unchanged.
                If toggleIsOff = showField Then
                    If newConfigStr.Length > 0 Then newConfigStr &= ","
                    newConfigStr &= _f
                End If
            Else
                If Not _f.Equals(field) Then
                    If newConfigStr.Length > 0 Then newConfigStr &= ","
                    newConfigStr &= _f
                End If
            End If
        Next
        ' An empty config splits into a single empty entry, which adds nothing, so the new field
        ' is written without a leading comma.
        If toggleIsOff Then
            If newConfigStr.Length > 0 Then newConfigStr &= ","
            newConfigStr &= field
        End If
        Dim wb As EZFP_Webbrowser = If(typ = 0, WebBrowser1, WebBrowser2)
        ' Shows or hides every element with class ezfp-d plus the lowercased field, then asks
        ' isotope to re-layout #container so the arrangement accounts for the changed elements.
        Dim jsScript As String = "$("".ezfp-d" & LCase(field) & """)" & If(toggleIsOff, ".show();", ".hide();") & " $('#container').isotope( 'reLayout' );"
        module2.execJSScript(wb, jsScript, False)

        ' The list is saved after the browser update, under the same video or image key it was
        ' read from.
        module2.setConfigValueByParam(If(typ = 0, "video", "image") & "detailfields", newConfigStr, Nothing, False, False)

        ' Only typ 1 raises the image flag; other non-zero values still update the image config
        ' and WebBrowser2 but set no flag.
        Select Case typ
            Case 0
                module2.ezfpVideoDetailFieldsChangedEvent = True
            Case 1
                module2.ezfpImageDetailFieldsChangedEvent = True
        End Select
    End Sub

    ''' <summary>
    ''' Finds the first column whose columnName equals field and passes its columnId with 0 when it
    ''' is currently "visible" and 1 otherwise. If no column matches, columnId stays empty and
    ''' nothing is toggled; typ values other than 0 and 1 do nothing.
    ''' </summary>
    Public Sub toggleGridField(ByVal typ As Integer, ByVal field As String) Implements module2.FormSnapToggleFullScreen.toggleGridField
        Dim columnId As String = ""
        Dim visType As Integer = 0
        Select Case typ
            Case 0
                For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In module2.g_videoGridColumnParams
                    If kvp.Value.columnName.Equals(field) Then
                        columnId = kvp.Value.columnId
                        If kvp.Value.columnVisibility = "visible" Then
                            visType = 0
                        Else
                            visType = 1
                        End If
                        Exit For
                    End If
                Next
                If columnId.Trim.Length > 0 Then
                    videogrid_doGridToggleColumn(columnId, visType)
                End If
            Case 1
                ' Same search as the video case, over the picture grid's column parameters and
                ' with the picture grid helper.
                For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In module2.g_pictureGridColumnParams
                    If kvp.Value.columnName.Equals(field) Then
                        columnId = kvp.Value.columnId
                        If kvp.Value.columnVisibility = "visible" Then
                            visType = 0
                        Else
                            visType = 1
                        End If
                        Exit For
                    End If
                Next
                If columnId.Trim.Length > 0 Then
                    picturegrid_doGridToggleColumn(columnId, visType)
                End If
        End Select
    End Sub

End Class
