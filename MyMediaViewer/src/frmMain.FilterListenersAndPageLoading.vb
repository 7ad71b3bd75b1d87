' Builds the HTML and inline JavaScript for the embedded browser page, and drives incremental
' loading of the video grid. The filter helpers append to a StringBuilder that the caller passes
' ByRef. The mtype argument picks which of six host setters and getters the generated script calls
' back into through window.external: video, images, image folders, video folders, video tags or
' image tags. doCreateFilterControls emits each control together with its clear icon.
' doAddMediaFilterListeners emits the shared panel toggle and the delegated click handlers that
' read those icons. The page loaders escape the built HTML into a JavaScript string literal,
' inject it with execJSScript, clear the builder and then run doVideoPageLoadPostProcessing.
Imports Microsoft.Win32
Imports System.Text
Imports Shell32
Imports System.Runtime.InteropServices
Imports WMPLib
Imports System.Configuration.Assemblies
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Type
Imports System.Net.Mail

Imports HtmlAgilityPack

Imports MediaInfoNET

Partial Public Class frmMain
    Inherits EZFPExtendedForm


    ''' <summary>
    ''' Appends a script defining toggleFilterOptionsPanel and the delegated filter click handlers.
    ''' With bypassScriptTag True, both the opening script tag with its document-ready wrapper and
    ''' the closing "}); &lt;/script&gt;" are skipped, so the caller must already be inside a ready
    ''' handler for the output to stay balanced.
    ''' </summary>
    Private Sub doAddMediaFilterListeners(ByRef vPageHTML As StringBuilder, ByVal mtype As Int32, Optional ByVal bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If

        ' For mtype 0 and 1, the first toggle asks the host once to initialise the folder option.
        ' The guard variable is the one doCreateFilterControls declares as init_delay_ plus clsid
        ' when clsid is ezfp_filter_folder_option and delayDropdownInit is set.
        vPageHTML.Append("function toggleFilterOptionsPanel() { ")
        Select Case mtype
            Case 0
                vPageHTML.Append("      if (!init_delay_ezfp_filter_folder_option){")
                vPageHTML.Append("          init_delay_ezfp_filter_folder_option = true;")
                vPageHTML.Append("          window.external.initFilterFolderOption(0);")
                vPageHTML.Append("      }")
            Case 1
                vPageHTML.Append("      if (!init_delay_ezfp_filter_folder_option){")
                vPageHTML.Append("          init_delay_ezfp_filter_folder_option = true;")
                vPageHTML.Append("          window.external.initFilterFolderOption(1);")
                vPageHTML.Append("      }")
        End Select

        ' Once the slide finishes and the panel is visible, focus moves to the first field of that
        ' media family. An mtype outside 0–5 adds no focus line, but the braces are still closed
        ' below.
        vPageHTML.Append("     $('#ezfp-filter-panel').slideToggle('fast', function(){if ($('#ezfp-filter-panel').is(':visible') == true){")
        Select Case mtype
            Case 0, 1
                vPageHTML.Append("      $('#ezfp-filter-filename').focus();")
            Case 2, 3
                vPageHTML.Append("      $('#ezfp-filter-foldername').focus();")
            Case 4, 5
                vPageHTML.Append("      $('#ezfp-filter-tag').focus();")
        End Select

        vPageHTML.Append("     }}); ")
        ' Swaps the arrow between up (char code 9650) and down (&#9660;) each time the panel
        ' toggles.
        vPageHTML.Append("     if ($('#ezfp-filter-arrow').text().charCodeAt(0) === 9650){$('#ezfp-filter-arrow').html('&#9660;')}else{$('#ezfp-filter-arrow').html('&#9650;');} ")
        vPageHTML.Append("} ")

        ' The panel collapses only when the clicked element itself carries ezfp-allow-togglepanel,
        ' so clicks inside inputs or dropdowns leave it open. Focusing body first pulls focus off
        ' a filter input, which fires that input's blur handler and turns keyboard shortcuts back
        ' on.
        vPageHTML.Append("$('#ezfp-filter-panel').click(function(e) { ")
        vPageHTML.Append("  if($(e.target).hasClass('ezfp-allow-togglepanel')){ ")
        vPageHTML.Append("      $('body').focus();")
        vPageHTML.Append("      toggleFilterOptionsPanel();")
        vPageHTML.Append("  }")
        vPageHTML.Append("});")

        ' Handlers are delegated from body, so filter buttons added to the page later still
        ' respond.
        vPageHTML.Append("  $('body').on('click', 'span.ezfp-media-dofilter', function(){ ")
        vPageHTML.Append("      toggleFilterOptionsPanel();")
        vPageHTML.Append("  }).on('click', 'span.ezfp-media-clearfilter', function(){ ")

        ' The clear-all button calls the host clear method for the current media type with
        ' argument 1. Any other mtype leaves the handler body empty.
        Select Case mtype
            Case 0
                vPageHTML.Append("     window.external.doClearVideoFilters(1); ")
            Case 1
                vPageHTML.Append("     window.external.doClearImageFilters(1); ")
            Case 2
                vPageHTML.Append("     window.external.doClearImageFolderFilters(1); ")
            Case 3
                vPageHTML.Append("     window.external.doClearVideoFolderFilters(1); ")
            Case 4
                vPageHTML.Append("     window.external.doClearVideoTagCategoryFilters(1); ")
            Case 5
                vPageHTML.Append("     window.external.doClearImageTagCategoryFilters(1); ")
        End Select

        ' Each clear icon carries its filter's clsid in data-clsid, written by
        ' doAddClearFilterIcon, and clicking it sets that single filter to an empty string.
        vPageHTML.Append("  }).on('click', 'div.clear-filter-icon', function(){ ")
        vPageHTML.Append("     var clsid = $(this).attr('data-clsid'); ")

        Select Case mtype
            Case 0
                vPageHTML.Append("     window.external.setVideoFilterValue(clsid, ''); ")
            Case 1
                vPageHTML.Append("     window.external.setImageFilterValue(clsid, ''); ")
            Case 2
                vPageHTML.Append("     window.external.setImageFolderFilterValue(clsid, ''); ")
            Case 3
                vPageHTML.Append("     window.external.setVideoFolderFilterValue(clsid, ''); ")
            Case 4
                vPageHTML.Append("     window.external.setVideoTagFilterValue(clsid, ''); ")
            Case 5
                vPageHTML.Append("     window.external.setImageTagFilterValue(clsid, ''); ")
        End Select

        vPageHTML.Append("  }); ")

        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If
    End Sub
    ''' <summary>
    ''' Builds a JavaScript statement declaring ddData, the option array for ddslick, from optionv
    ''' split on UDELIM. Each entry's value is its 1-based position. For example, "A" UDELIM "B"
    ''' gives { text: "A", value: 1, tooltip: "" } and { text: "B", value: 2, tooltip: "" }.
    ''' </summary>
    Private Function parseDDSlickData(ByVal optionv As String, ByVal typ As Int32) As String
        Dim ddata As StringBuilder = New StringBuilder()
        ddata.Append("var ddData = [ ")
        Dim loptions() As String = Split(optionv, UDELIM)
        Dim i As Int32
        For i = 0 To loptions.Length - 1
            If i > 0 Then
                ddata.Append(", ")
            End If
            ddata.Append("    { text: """ + loptions(i) + """, value: " + CStr(i + 1))
            ' For typ 3, each entry also gets a rating image named by its position and a tooltip:
            ' "<= n star(s)" for positions 1 and 2, ">= n stars" for 3 to 5. For example, i = 2
            ' yields value 3, tooltip "&gt;= 3 stars" and ezfp-filter-rating3.png. A sixth or
            ' later option gets the image but no tooltip.
            If typ = 3 Then
                Select Case i + 1
                    Case 1
                        ddata.Append(", tooltip: ""&lt;= " + CStr(i + 1) + " star""")
                    Case 2
                        ddata.Append(", tooltip: ""&lt;= " + CStr(i + 1) + " stars""")
                    Case 3, 4, 5
                        ddata.Append(", tooltip: ""&gt;= " + CStr(i + 1) + " stars""")
                End Select

                ddata.Append(", imageClass: ""dd-filter-rating"", isbackgroundimg: false, imageSrc: ""../graphics/ezfp-filter-rating" + CStr(i + 1) + ".png""")
            Else
                ddata.Append(", tooltip: """"")
            End If
            ddata.Append(" }")
        Next
        ddata.Append("]; ")
        Return ddata.ToString
    End Function
    ''' <summary>
    ''' Appends one table cell holding a label and a filter control for clsid. typ 1 is a text box,
    ''' 2 and 3 a ddslick dropdown (3 with rating images), and 4 a Switchery toggle. The value read
    ''' from the mtype-specific getter pre-fills the control and decides whether the clear icon is
    ''' visible.
    ''' </summary>
    Private Sub doCreateFilterControls(ByRef vPageHTML As StringBuilder, ByVal mtype As Int32, ByVal clsid As String, ByVal typ As Int32, ByVal label As String, Optional ByVal optionv As String = "", Optional ByVal delayDropdownInit As Boolean = False)
        vPageHTML.Append("<td>")
        vPageHTML.Append("<div class='ezfp-filter-label'>" + label + "</div>")
        vPageHTML.Append("<div>")

        'OK - MEDIA TYPES are:
        '0 - video
        '1 - images
        '2 - image folders
        '3 - video folders
        '4 - video tags
        '5 - image tags

        'determine currently active filter values
        Dim currValue As String = ""
        Select Case mtype
            Case 0
                currValue = getVideoFilterValue(clsid)
            Case 1
                currValue = getImageFilterValue(clsid)
            Case 2
                currValue = getImageFolderFilterValue(clsid)
            Case 3
                currValue = getVideoFolderFilterValue(clsid)
            Case 4
                currValue = getVideoTagFilterValue(clsid)
            Case 5
                currValue = getImageTagFilterValue(clsid)
        End Select

        ' The stored value is HtmlEncoded before it goes into the value attribute, so quotes or
        ' angle brackets in a saved filter do not break the tag.
        Select Case typ
            Case 1
                vPageHTML.Append("<div class='ezfp-filter-container'>")
                vPageHTML.Append("<input id='" + clsid + "' class='ezfp-filter-input' type='text' size='60' value=""" + System.Net.WebUtility.HtmlEncode(currValue) + """/>")
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script type='text/javascript'>")
                vPageHTML.Append("$(document).ready(function() { ")
                vPageHTML.Append("$(""#" + clsid + """).keyup(function(event) { ")
                vPageHTML.Append("switch (event.which) {    ")
                vPageHTML.Append("  case 13: ")
                ' Only Enter (key 13) commits: the box text is sent with one trailing space
                ' appended, and every other key is ignored.
                vPageHTML.Append("      var inputValue = $(this).val() + ' '; ")
                vPageHTML.Append(vbTab + "    event.preventDefault(); ")

                Select Case mtype
                    Case 0
                        vPageHTML.Append("      window.external.setVideoFilterValue('" + clsid + "', inputValue); ")
                    Case 1
                        vPageHTML.Append("      window.external.setImageFilterValue('" + clsid + "', inputValue); ")
                    Case 2
                        vPageHTML.Append("      window.external.setImageFolderFilterValue('" + clsid + "', inputValue); ")
                    Case 3
                        vPageHTML.Append("      window.external.setVideoFolderFilterValue('" + clsid + "', inputValue); ")
                    Case 4
                        vPageHTML.Append("      window.external.setVideoTagFilterValue('" + clsid + "', inputValue); ")
                    Case 5
                        vPageHTML.Append("      window.external.setImageTagFilterValue('" + clsid + "', inputValue); ")
                End Select

                vPageHTML.Append(vbTab + "    break; ")
                vPageHTML.Append("}")
                vPageHTML.Append("});")
                ' While the box has focus, host keyboard shortcuts are switched off and the host
                ' is told which field is focused; blur reverses both, so typing a filter does not
                ' trigger shortcuts.
                vPageHTML.Append("$(""#" + clsid + """).focus(function() {")
                vPageHTML.Append(" window.external.toggleKeyboardShortcuts(0);")
                vPageHTML.Append(" window.external.doToggleInputFieldFocus(1, '" + clsid + "');")
                vPageHTML.Append(" $(this).select();")
                vPageHTML.Append("});")

                vPageHTML.Append("$(""#" + clsid + """).blur(function() {")
                vPageHTML.Append(" window.external.toggleKeyboardShortcuts(1);")
                vPageHTML.Append(" window.external.doToggleInputFieldFocus(0, '" + clsid + "');")
                vPageHTML.Append("});")
                vPageHTML.Append("  }); ")
                vPageHTML.Append("</script>")
            ' Dropdown values are stored as 1-based option numbers, and an empty value is
            ' normalised to "0", meaning nothing is selected. Anything else must be an integer
            ' string for CInt to convert it.
            Case 2, 3
                vPageHTML.Append("<div class='ezfp-filter-options'>")
                vPageHTML.Append("<div id=""" + clsid + """>")
                vPageHTML.Append("</div>")

                If (currValue.Trim.Length = 0) Then
                    currValue = "0"
                End If
                Dim cidx As Int32 = CInt(currValue)
                vPageHTML.Append("</div>")
                vPageHTML.Append("<script type='text/javascript'>")
                ' With delayDropdownInit, the setup is wrapped in a named function
                ' delay_<clsid>(ddData) instead of document-ready. The option array then comes
                ' from whoever calls that function, and optionv is not used. init_delay_<clsid> is
                ' the flag toggleFilterOptionsPanel checks.
                If (delayDropdownInit) Then
                    vPageHTML.Append("var init_delay_" + clsid + " = false; ")
                    vPageHTML.Append("function delay_" + clsid + "(ddData) { ")
                Else
                    vPageHTML.Append("$(document).ready(function() { ")
                    vPageHTML.Append(parseDDSlickData(optionv, typ))
                End If

                ' ddslick's defaultSelectedIndex is 0-based, so stored value 3 selects index 2,
                ' while 0 omits the option entirely. onSelected sends selectedIndex + 1 back,
                ' which keeps the stored value 1-based. Only mtype 0–3 get an onSelected callback.
                vPageHTML.Append("$(""#" + clsid + """).ddslick({data: ddData," + If(cidx > 0, " defaultSelectedIndex:" + CStr(cidx - 1) + ",", "") + " background:'#fff', width:324, selectText: '&nbsp;', ")
                Select Case mtype
                    Case 0
                        vPageHTML.Append("onSelected: function(selectedData){window.external.setVideoFilterValue('" + clsid + "', selectedData.selectedIndex + 1);}")
                    Case 1
                        vPageHTML.Append("onSelected: function(selectedData){window.external.setImageFilterValue('" + clsid + "', selectedData.selectedIndex + 1);}")
                    Case 2
                        vPageHTML.Append("onSelected: function(selectedData){window.external.setImageFolderFilterValue('" + clsid + "', selectedData.selectedIndex + 1);}")
                    Case 3
                        vPageHTML.Append("onSelected: function(selectedData){window.external.setVideoFolderFilterValue('" + clsid + "', selectedData.selectedIndex + 1);}")
                End Select

                vPageHTML.Append("}); ")

                ' For the folder and category dropdowns on video and image pages, the option list
                ' is sized to its content, capped at 600px and kept at least as wide as the
                ' control. The selected label is clipped to the control width minus 35px.
                Select Case mtype
                    Case 0, 1
                        Select Case clsid
                            Case "ezfp_filter_folder_option", "ezfp_filter_category_option"
                                vPageHTML.Append("$('div#" + clsid + " > ul.dd-options').width('auto').css('max-width','600px');")
                                vPageHTML.Append("$('div#" + clsid + " > ul.dd-options').width('auto').css('min-width', $('div#" + clsid + "').width() + 'px');")
                                vPageHTML.Append("$('div#" + clsid + " > div.dd-select > a.dd-selected').width($('div#" + clsid + "').width() - 35);")
                                vPageHTML.Append("$('div#" + clsid + " > div.dd-select > a.dd-selected').css('overflow','hidden');")
                        End Select
                End Select

                ' Closes whichever wrapper was opened above: the named delay function or the
                ' document-ready handler.
                If (delayDropdownInit) Then
                    vPageHTML.Append("  } ")
                Else
                    vPageHTML.Append("  }); ")
                End If

                vPageHTML.Append("</script>")

            ' A toggle counts as on when its value is "X". The value it sends is fixed when the
            ' HTML is built: "" if currValue is "X", otherwise "X". mtype 4 and 5 leave onchange
            ' empty, so no change handler is attached.
            Case 4
                'button 
                Dim onchange As String = ""
                Select Case mtype
                    Case 0
                        onchange = "      window.external.setVideoFilterValue('" + clsid + "', '" + If(currValue = "X", "", "X") + "'); "
                    Case 1
                        onchange = "      window.external.setImageFilterValue('" + clsid + "', '" + If(currValue = "X", "", "X") + "'); "
                    Case 2
                        onchange = "      window.external.setImageFolderFilterValue('" + clsid + "', '" + If(currValue = "X", "", "X") + "'); "
                    Case 3
                        onchange = "      window.external.setVideoFolderFilterValue('" + clsid + "', '" + If(currValue = "X", "", "X") + "'); "
                End Select


                createSwitcheryOptionsControl(vPageHTML, clsid, currValue, "", onchange)

        End Select

        ' The clear icon shows when a text filter is non-empty or a dropdown value is above 0, and
        ' toggles get no icon. For typ 2 and 3, currValue was already normalised to "0" when
        ' empty, so CInt here sees a number.
        Select Case typ
            Case 1
                doAddClearFilterIcon(vPageHTML, clsid, currValue.Length > 0, "margin-top:5px;")
            Case 2, 3
                doAddClearFilterIcon(vPageHTML, clsid, CInt(currValue) > 0, "margin-top:7px;")
        End Select

        vPageHTML.Append("</div>")
        vPageHTML.Append("</td>")
    End Sub

    ''' <summary>
    ''' Emits a checkbox with id clsid and class js-switch-&lt;cleaned clsid&gt;, checked when the
    ''' value is "X", then turns it into a Switchery whose on colour is derived from the page header
    ''' background. The cleaned clsid also names the two script variables: initSwitchery for the DOM
    ''' element and switcheryElem for the Switchery instance. querySelector takes the first match,
    ''' so each cleaned clsid must be unique on the page.
    ''' </summary>
    Public Sub createSwitcheryOptionsControl(ByRef vPageHTML As StringBuilder, ByRef clsid As String, ByRef currentFilterValue As String, ByRef title As String, ByRef onchange As String)
        Dim clsidCleaned As String = module2.stripCharacters(clsid)
        Dim initSwitchery As String = "ezfpelem" + clsidCleaned
        Dim switcheryElem As String = "ezfpinit" + clsidCleaned

        vPageHTML.Append("<input id=""" + clsid + """ type=""checkbox"" class=""js-switch-" + clsidCleaned + """ " + If(currentFilterValue.Equals("X"), "checked", "") + " />")
        vPageHTML.Append("<script type='text/javascript'>")
        vPageHTML.Append("$(document).ready(function() { ")
        vPageHTML.Append("var " + initSwitchery + " = document.querySelector('.js-switch-" + clsidCleaned + "'); ")
        vPageHTML.Append("var " + switcheryElem + " = new Switchery(" + initSwitchery + ", { color: '" + ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 80, True)) + "', secondaryColor: '#CCCCCC', jackColor: '#EDEDED', jackSecondaryColor: '#EDEDED', size: 'default' }); ")
        ' A blank title adds no tooltip. Otherwise the title is set on the Switchery's rendered
        ' switcher element, inside single quotes.
        If (title.Trim.Length > 0) Then
            vPageHTML.Append("$(" + switcheryElem + ".switcher).attr('title', '" + title + "'); ")
        End If
        If (onchange.Trim.Length > 0) Then
            ' The host call runs 200 ms after the change event, through setTimeout, rather than
            ' synchronously inside it. It is attached only when onchange is non-blank.
            vPageHTML.Append(initSwitchery + ".onchange = function() { ")
            vPageHTML.Append("setTimeout(function() { ")
            vPageHTML.Append(onchange)
            vPageHTML.Append(" }, 200);")
            vPageHTML.Append("}; ")
        End If
        vPageHTML.Append("  }); ")
        vPageHTML.Append("</script>")
    End Sub
    ''' <summary>
    ''' Writes the clear icon that the delegated div.clear-filter-icon handler reacts to, carrying
    ''' clsid in data-clsid. showit picks inline-block or none, and addstyle is appended last to
    ''' tune the top margin per control type.
    ''' </summary>
    Private Sub doAddClearFilterIcon(ByRef vPageHTML As StringBuilder, ByRef clsid As String, ByVal showit As Boolean, ByVal addstyle As String)
        vPageHTML.Append("<div title=""clear filter"" class=""clear-filter-icon glyphicon glyphicon-remove-sign"" data-clsid=""" + clsid + """ ")
        vPageHTML.Append(" style=""color:#ffffff; font-size:18px; vertical-align:top; margin-left:10px; cursor:pointer; display:" + If(showit, "inline-block", "none") + "; " + addstyle + """> ")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' Finishes a video page load. It clears the navigating flag and, only when the grid has items,
    ''' re-highlights the last selected movie once (the flag is reset first) and starts thumbnail
    ''' work. The status line is cleared in every case.
    ''' </summary>
    Public Sub doVideoPageLoadedComplete()
        ezfpVideoNavigationData.navigating = False
        If (g_videoGridTotalItems > 0) Then
            If (HighlightLastSelectedMovie) Then
                HighlightLastSelectedMovie = False
                If (currentMovie <> "") Then
                    highlightMovieInListAndPage("", True, currentMovie, False, False)
                End If
            End If
            ' Queued thumbnails go to the background worker, which is started only if it is not
            ' already running. With an empty queue, the thumbnail background process is started
            ' instead.
            If (g_videoThumbnailDict.Count > 0) Then
                If (Not bgwVideoThumbnailGenerator.IsBusy) Then
                    bgwVideoThumbnailGenerator.RunWorkerAsync()
                End If
            Else
                doStartVideoThumbnailBackgroundProcess(False)
            End If
        End If
        displayStatus("", False, -1, False)
    End Sub

    ''' <summary>
    ''' Prepends an earlier page of items to the isotope grid and updates the page navigation.
    ''' Backslashes are escaped before quotes so the backslashes added for quotes are not doubled.
    ''' For example, it's "x"\y becomes it\'s \"x\"\\y, which is valid inside the single-quoted
    ''' jQuery literal.
    ''' </summary>
    Private Sub doVideoPageLoadPrevPage(ByRef vPageHTML As StringBuilder, ByVal page As Int32, ByVal totpgs As Int32)
        Dim vMoreData As String = vPageHTML.ToString
        vMoreData = Replace(vMoreData, "\", "\\")
        vMoreData = Replace(Replace(vMoreData, "'", "\'"), """", "\""")
        execJSScript(WebBrowser1, "moreType='V';", False)
        ' Page 3 sets ezfp_prev_page to 2, and page 1 sets it to 0, marking that no earlier page
        ' remains.
        execJSScript(WebBrowser1, "ezfp_prev_page=" & IIf(page > 1, page - 1, 0) & ";", False)
        ' reloadItems followed by sortBy original-order makes isotope pick up the prepended
        ' elements in document order.
        execJSScript(WebBrowser1, "var $newItems = $('" + vMoreData + "'); $('#container').prepend( $newItems ).isotope('reloadItems').isotope({ sortBy: 'original-order' });", False)
        ' Every active nav marker is reset to plain ezfp_pagenav before the current page's marker
        ' is highlighted, so exactly that page shows as active.
        execJSScript(WebBrowser1, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
        execJSScript(WebBrowser1, "$('#pagenav" + CStr(page) + "').addClass('ezfp_pagenavactive');", False)
        If page - 1 > 0 Then
            execJSScript(WebBrowser1, "$('#ezfppagenavprev').attr('data-page', '" + CStr(page - 1) + "');", False)
        End If
        ' Pending UI work is processed before the shared builder is cleared, so the caller gets
        ' vPageHTML back empty and ready for the next page.
        DoEvents(False)
        vPageHTML.Clear()

        doUpdateLoadingPrevDiv(WebBrowser1, page, totpgs)
        ' The loading icon is shown again only while earlier pages remain.
        If page > 1 Then
            execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
        End If
        doVideoPageLoadPostProcessing()
        vMoreData = ""
        ' lastPageID above -1 names an item to keep visible. If it is not in view it is scrolled
        ' to, and the try/catch swallows a missing element.
        If g_videoDisplayObject.lastPageID > -1 Then
            execJSScript(WebBrowser1, "try{var pElement = document.getElementById(""" + CStr(g_videoDisplayObject.lastPageID) + "_mvtable""); if (!isScrolledIntoView(pElement)){scrollElementIntoViewFast('#" + CStr(g_videoDisplayObject.lastPageID) + "_target', 100);}}catch(e){}", True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the next page of items to the isotope grid, using the same escaping as the
    ''' previous-page loader. ezfp_next_page becomes page + 1, or 0 once past totpgs, and
    ''' ezfp_end_page records the page just loaded. For example, with totpgs 5 and page 5, next is 0
    ''' and ezfp_last_page is set instead of showing the loading icon.
    ''' </summary>
    Private Sub doVideoPageLoadNextPage(ByRef vPageHTML As StringBuilder, ByVal page As Int32, ByVal totpgs As Int32)
        Dim vMoreData As String = vPageHTML.ToString
        vMoreData = Replace(vMoreData, "\", "\\")
        vMoreData = Replace(Replace(vMoreData, "'", "\'"), """", "\""")
        ' The panel resize flag is cleared before any new items are injected.
        execJSScript(WebBrowser1, "ezfp_panel_resize_event = false;", False)
        execJSScript(WebBrowser1, "moreType='V';", False)
        execJSScript(WebBrowser1, "ezfp_next_page=" & IIf(page + 1 <= totpgs, page + 1, 0) & ";", False)
        execJSScript(WebBrowser1, "ezfp_end_page=" + CStr(page) + ";", False)
        execJSScript(WebBrowser1, "var $newItems = $('" + vMoreData + "'); $('#container').append($newItems).isotope('appended', $newItems);", False)
        execJSScript(WebBrowser1, "$('.ezfp_pagenavactive').each(function(){ if(!$(this).hasClass('ezfp_pagenav')){$(this).addClass('ezfp_pagenav');} $(this).removeClass('ezfp_pagenavactive'); });", False)
        execJSScript(WebBrowser1, "$('#pagenav" + CStr(page) + "').addClass('ezfp_pagenavactive');", False)
        If page + 1 <= totpgs Then
            execJSScript(WebBrowser1, "$('#ezfppagenavnext').attr('data-page', '" + CStr(page + 1) + "');", False)
        End If
        DoEvents(False)
        vPageHTML.Clear()
        doUpdateLoadingNextDiv(WebBrowser1, page, totpgs)
        If page = totpgs Then
            execJSScript(WebBrowser1, "ezfp_last_page = true;", False)
        Else
            execJSScript(WebBrowser1, "doShowEZFPLoadingIcon();", False)
        End If
        doVideoPageLoadPostProcessing()
        vMoreData = ""

    End Sub

    ''' <summary>
    ''' Shared tail of both page loaders. It resets ezfp_loadingmore, applies a pending view switch
    ''' once, reformats titles and rechecks image visibility. It then applies any pending change to
    ''' which detail fields are shown.
    ''' </summary>
    Private Sub doVideoPageLoadPostProcessing()
        execJSScript(WebBrowser1, "ezfp_loadingmore = 0;", False)
        ' The view change flag is cleared before the view is applied, so the switch runs once per
        ' change even though every page load calls this method.
        If bEZFPVideoViewChanged Then
            bEZFPVideoViewChanged = False


            Select Case videoPageView
                Case 1  'video only view
                    execJSScript(WebBrowser1, "ezfpShowVideoThumbnails();", True)
                    execJSScript(WebBrowser1, "$('.ezfp-vdetails').show();", False)

                    'video detail view
                Case 2
                    execJSScript(WebBrowser1, "ezfpShowVideoDetails();", True)
                    execJSScript(WebBrowser1, "$('.ezfp-vdetails').hide();", False)
            End Select
            toggleVideonameView()
            execJSScript(WebBrowser1, "$('#container').isotope('reLayout');", False)
        End If
        execJSScript(WebBrowser1, "formatVideoTitle();", True)
        execJSScript(WebBrowser1, "ezfp_is_image_visible();", False)

        ' The nicescroll bars are resized only when smooth scrolling is enabled in the settings
        ' form, because only then are they in use.
        If My.Forms.frmSettings.chkSmoothScrolling.Checked = True Then
            execJSScript(WebBrowser1, "$('.slick-viewport').getNiceScroll().resize();", False)
            execJSScript(WebBrowser1, "$('#maincontainer').getNiceScroll().resize();", False)
        End If

        ' Each field in the current list is shown if it appears in the configured
        ' videodetailfields and hidden otherwise, through class ezfp-d plus the lowercased name.
        ' For example, current "Size,Length" with config "Size" shows .ezfp-dsize and hides
        ' .ezfp-dlength. The Contains match is case-sensitive.
        If ezfpVideoDetailFieldsChangedEvent Then
            ezfpVideoDetailFieldsChangedEvent = False
            Dim fieldsCurrent() As String = Split(ezfpVideoDetailFields, ",")
            Dim fieldsConfig() As String = Split(getConfigValueByParam("videodetailfields"), ",")
            For Each v As String In fieldsCurrent
                execJSScript(WebBrowser1, "$("".ezfp-d" + LCase(v) + """)" + If(fieldsConfig.Contains(v), ".show();", ".hide();"), False)
            Next
            execJSScript(WebBrowser1, "$('#container').isotope('reLayout');", False)
        End If

    End Sub

    ''' <summary>
    ''' View 1 collapses expanded video containers and view 2 expands collapsed ones; any other view
    ''' leaves them unchanged.
    ''' </summary>
    Private Sub toggleVideonameView()
        Select Case videoPageView
            Case 1  'video only view
                execJSScript(WebBrowser1, "$('.ezfpisovideo.ezfpisocontainer-expanded').removeClass('ezfpisocontainer-expanded').addClass('ezfpisocontainer-collapsed');", True)
            Case 2
                execJSScript(WebBrowser1, "$('.ezfpisovideo.ezfpisocontainer-collapsed').removeClass('ezfpisocontainer-collapsed').addClass('ezfpisocontainer-expanded');", True)
        End Select
    End Sub
    ''' <summary>
    ''' Picks the loading sprite by page brightness: a sum of R, G and B below 200 counts as dark
    ''' and gets the light sprite. For example, #202020 sums to 96 and gets the light sprite, while
    ''' #808080 sums to 384 and gets the dark one. The stored colour has no leading '#'.
    ''' </summary>
    Private Function doGetLoadingSpritePNG() As String
        If (CInt(ColorTranslator.FromHtml("#" + g_programColors.cPageBackcolor).R) + CInt(ColorTranslator.FromHtml("#" + g_programColors.cPageBackcolor).G) + CInt(ColorTranslator.FromHtml("#" + g_programColors.cPageBackcolor).B) < 200) Then
            Return "background-image: url('../plugins/jquery.animateSprite/ezfploading-light.png');"
        Else
            Return "background-image: url('../plugins/jquery.animateSprite/ezfploading-dark.png');"
        End If
    End Function

    Public Sub debugWeb(ByVal params As String)

    End Sub
    ''' <summary>
    ''' Appends delegated body click handlers for slideshow and image search menu items, each
    ''' passing its data-idx to the host. Saved search items pass 0 as the second argument and
    ''' recent search items pass 1. bypassScriptTag omits the script tags so the caller can embed
    ''' the handlers in its own block.
    ''' </summary>
    Private Sub doAddImagePageMenuClickEventHandlers(ByRef vPageHTML As StringBuilder, Optional ByVal bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
        End If

        vPageHTML.Append("var tmrSlideshowMenuAction; ")

        vPageHTML.Append("  $('body')")
        vPageHTML.Append(".on('click', 'li.ezfp-slideshow-menuitem', function(){ ")
        vPageHTML.Append("      window.external.doRaiseSlideshowEvent(4, $(this).attr('data-idx'));")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('click', 'li.ezfp-imagesearch-menuitem', function(){ ")
        vPageHTML.Append("      window.external.doUserSelectImageSearch($(this).attr('data-idx'), 0); ")
        vPageHTML.Append("})")
        vPageHTML.Append(".on('click', 'li.ezfp-imagerecentsearch-menuitem', function(){ ")
        vPageHTML.Append("      window.external.doUserSelectImageSearch($(this).attr('data-idx'), 1); ")
        vPageHTML.Append("})")
        vPageHTML.Append(";")

        If Not bypassScriptTag Then
            vPageHTML.Append("</script>")
        End If
    End Sub
    ''' <summary>
    ''' handler is raw JavaScript inserted verbatim as the body of a delegated click handler on
    ''' span.ezfp_pagehandler. Inside it, this refers to the clicked span, so the handler can read
    ''' that span's attributes.
    ''' </summary>
    Private Sub doAddPageNavClickEventHandlers(ByRef vPageHTML As StringBuilder, ByVal handler As String, Optional ByVal bypassScriptTag As Boolean = False)
        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
        End If


        vPageHTML.Append("  $('body')")
        vPageHTML.Append(".on('click', 'span.ezfp_pagehandler', function(){ ")
        vPageHTML.Append("      " + handler + ";")
        vPageHTML.Append("})")
        vPageHTML.Append(";")

        If Not bypassScriptTag Then
            vPageHTML.Append("</script>")
        End If
    End Sub


End Class
