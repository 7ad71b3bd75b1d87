' Builds the HTML and script for the quick-search overlay and the filter panels, and provides the
' functions page controls use to read and change the current filter state. Filter state lives in
' six global filter objects, selected by a type code: 0 videos, 1 images, 2 image folders, 3 video
' folders, 4 video tags, 5 image tags. The getters map a control id string to a stored value. The
' tag setters store a trimmed value, rebuild hasFilters and reapply the tag filter, and the HTML
' builders append into a StringBuilder the caller passes in. The generated script calls back to
' the host through window.external, so every name it calls must exist on the object exposed there.
Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "HTML"
    ''' <summary>
    ''' Returns the stored video filter value for a control id. Ids must match exactly, including
    ''' the mix of underscores and hyphens, and an unknown id yields an empty string. Only the
    ''' free-text filename and tags values are trimmed; option values come back as stored.
    ''' </summary>
    Public Function getVideoFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp_filter_category_option" : Return g_ezfp_video_filters.ezfp_filter_category_option
            Case "ezfp_filter_folder_option" : Return g_ezfp_video_filters.ezfp_filter_folder_option
            Case "ezfp-filter-filename" : Return g_ezfp_video_filters.ezfp_filter_filename.Trim
            Case "ezfp-filter-length-option" : Return g_ezfp_video_filters.ezfp_filter_length_option
            Case "ezfp-filter-size-option" : Return g_ezfp_video_filters.ezfp_filter_size_option
            Case "ezfp-filter-width-option" : Return g_ezfp_video_filters.ezfp_filter_width_option
            Case "ezfp-filter-orientation-option" : Return g_ezfp_video_filters.ezfp_filter_orientation_option
            Case "ezfp-filter-kbps-option" : Return g_ezfp_video_filters.ezfp_filter_kbps_option
            Case "ezfp-filter-rating-option" : Return g_ezfp_video_filters.ezfp_filter_rating_option
            Case "ezfp-filter-type-option" : Return g_ezfp_video_filters.ezfp_filter_type_option
            Case "ezfp-filter-tags" : Return g_ezfp_video_filters.ezfp_filter_tags.Trim
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Folder filters keep the empty-folders switch as a Boolean but return it as a string: True
    ''' becomes "X" and False an empty string, so a caller tests for a non-empty value. Any other id
    ''' falls through to the empty string after the Select.
    ''' </summary>
    Public Function getVideoFolderFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp-filter-foldername" : Return g_ezfp_videofolder_filters.ezfp_filter_foldername.Trim
            Case "ezfp-filter-emptyfolders" : Return If(g_ezfp_videofolder_filters.ezfp_filter_emptyfolders, "X", "")
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Same mapping as the video folder getter, but reading the image folder filter object. Both
    ''' use the same control ids, so which getter is called decides which object is read.
    ''' </summary>
    Public Function getImageFolderFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp-filter-foldername" : Return g_ezfp_imagefolder_filters.ezfp_filter_foldername.Trim
            Case "ezfp-filter-emptyfolders" : Return If(g_ezfp_imagefolder_filters.ezfp_filter_emptyfolders, "X", "")
        End Select
        Return ""
    End Function
    ''' <summary>
    ''' Image version of the video getter with its own set of ids: it has no length, width or kbps
    ''' entries, and adds an image size option keyed with underscores. Ids that exist only for
    ''' videos return an empty string here.
    ''' </summary>
    Public Function getImageFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp_filter_category_option" : Return g_ezfp_image_filters.ezfp_filter_category_option
            Case "ezfp_filter_folder_option" : Return g_ezfp_image_filters.ezfp_filter_folder_option
            Case "ezfp-filter-filename" : Return g_ezfp_image_filters.ezfp_filter_filename.Trim
            Case "ezfp-filter-orientation-option" : Return g_ezfp_image_filters.ezfp_filter_orientation_option
            Case "ezfp_filter_imagesize_option" : Return g_ezfp_image_filters.ezfp_filter_imagesize_option
            Case "ezfp-filter-size-option" : Return g_ezfp_image_filters.ezfp_filter_size_option
            Case "ezfp-filter-rating-option" : Return g_ezfp_image_filters.ezfp_filter_rating_option
            Case "ezfp-filter-tags" : Return g_ezfp_image_filters.ezfp_filter_tags.Trim
            Case "ezfp-filter-type-option" : Return g_ezfp_image_filters.ezfp_filter_type_option
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Tag pages have a single text filter. Only "ezfp-filter-tag" is recognised, and its value is
    ''' trimmed.
    ''' </summary>
    Public Function getImageTagFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp-filter-tag" : Return g_ezfp_imagetag_filters.ezfp_filter_tag.Trim
            Case Else
                Return ""
        End Select
    End Function
    Public Function getVideoTagFilterValue(ByVal id As String) As String
        Select Case id
            Case "ezfp-filter-tag" : Return g_ezfp_videotag_filters.ezfp_filter_tag.Trim
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Stores a new image tag filter and reapplies it. val must not be Nothing, because it is
    ''' trimmed before anything else. The status message is chosen from the trimmed input, so a
    ''' value made only of spaces counts as clearing.
    ''' </summary>
    Public Sub setImageTagFilterValue(ByVal id As String, val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If

        ' hasFilters is reset and then rebuilt from the stored tag rather than from val, so an
        ' unrecognised id leaves the previous tag in place and hasFilters reflects that old tag.
        ' Example: val "  cat " stores "cat" and sets hasFilters True; val "   " stores "" and
        ' leaves it False.
        g_ezfp_imagetag_filters.hasFilters = False
        Select Case id
            Case "ezfp-filter-tag" : g_ezfp_imagetag_filters.ezfp_filter_tag = val.Trim
        End Select

        If g_ezfp_imagetag_filters.ezfp_filter_tag.Length > 0 Then g_ezfp_imagetag_filters.hasFilters = True

        ' Runs only after the tag and hasFilters are both final, so the filter routine sees them
        ' together.
        doApplyFilterToImageTagCategories()

    End Sub
    ''' <summary>
    ''' Video tag version of the setter above, with the same trimming, flag rebuild and order of
    ''' steps, working on the type 4 filter object.
    ''' </summary>
    Public Sub setVideoTagFilterValue(ByVal id As String, val As String)

        If val.Trim.Length = 0 Then
            displayStatus("Clearing filter...", False, -1, False)
        Else
            displayStatus("Filtering...", False, -1, False)
        End If

        g_ezfp_videotag_filters.hasFilters = False
        Select Case id
            Case "ezfp-filter-tag" : g_ezfp_videotag_filters.ezfp_filter_tag = val.Trim
        End Select

        If g_ezfp_videotag_filters.ezfp_filter_tag.Length > 0 Then g_ezfp_videotag_filters.hasFilters = True

        doApplyFilterToVideoTagCategories()

    End Sub
    ''' <summary>
    ''' Appends the clear and filter buttons for a filter bar. mtype selects the filter object using
    ''' the 0 to 5 codes. Any other value leaves filtersApplied False, so the buttons render as if
    ''' nothing were filtered.
    ''' </summary>
    Private Sub doAddMediaFilterButton(ByRef vPageHTML As System.Text.StringBuilder, mtype As Integer)
        Dim filtersApplied As Boolean
        Select Case mtype
            Case 0 : filtersApplied = g_ezfp_video_filters.hasFilters
            Case 1 : filtersApplied = g_ezfp_image_filters.hasFilters
            Case 2 : filtersApplied = g_ezfp_imagefolder_filters.hasFilters
            Case 3 : filtersApplied = g_ezfp_videofolder_filters.hasFilters
            Case 4 : filtersApplied = g_ezfp_videotag_filters.hasFilters
            Case 5 : filtersApplied = g_ezfp_imagetag_filters.hasFilters
        End Select
        ' The clear button is emitted in both states and only its display style changes:
        ' inline-block when filters apply, none otherwise.
        vPageHTML.Append(" <span style='margin-left:15px; display:" & If(filtersApplied, "inline-block", "none") & ";' title='remove filters' class='ezfp_pagenav ezfp-media-clearfilter ezfp-glyph'><span class='glyphicon glyphicon-remove'></span></span>")
        ' With filters applied, the filter button takes the active class and drops its left margin
        ' to 0px, because the visible clear button already supplies the 15px gap. With no filters
        ' it keeps the 15px itself. Example: hasFilters True gives the clear button at 15px
        ' followed by the filter button at 0px.
        vPageHTML.Append(" <span " & If(filtersApplied, "style='margin-left:0px;' class='ezfp_pagenavactive", "style='margin-left:15px;' class='ezfp_pagenav") & " ezfp-media-dofilter ezfp-glyph'><span style='margin-right:10px;' class='glyphicon glyphicon-filter'></span>filter <span id='ezfp-filter-arrow' class='smalldownarrow'>&#9660;</span></span>")
    End Sub
    ''' <summary>
    ''' Emits the whole quick-search script. mType 0 means videos, and any other value is treated as
    ''' images for the placeholder. The save and clear buttons get host calls only for 0 and 1. The
    ''' suggestion engine is created with whitespace tokenizers and the typeahead box is bound to it
    ''' below.
    ''' </summary>
    Private Sub doAddQuickSearchJS(ByRef vPageHTML As System.Text.StringBuilder, mType As Integer)
        vPageHTML.Append(" <script type='text/javascript'> ")
        vPageHTML.Append("var ezfpQuickSearchSuggestions = new Bloodhound({ ")
        vPageHTML.Append("datumTokenizer: Bloodhound.tokenizers.whitespace, ")
        vPageHTML.Append("queryTokenizer: Bloodhound.tokenizers.whitespace ")
        vPageHTML.Append("});")
        vPageHTML.Append("ezfpQuickSearchSuggestions.initialize();")
        vPageHTML.Append("var inputezfpQuickSearch; ")
        vPageHTML.Append("var hotKeyQuickSearchTmr; ")
        vPageHTML.Append("var hotKeyQuickSearchTmrRunning = false; ")
        vPageHTML.Append("var qsFocus = false; ")

        ' Everything from here to the closing "});" runs on document ready, so the handlers bind
        ' only once the elements exist.
        vPageHTML.Append(" $(function() { ")

        '//close quick search, reset css to default
        vPageHTML.Append("function closeEZFPQuickSearchPanel(){ ")
        ' Closing acts only while the wrapper carries the popout class, so repeated Esc presses or
        ' clicks do nothing extra. It reverses the focus handler's work: it hides the extra
        ' buttons, moves the wrapper back into the toolbar cell, releases the fixed cell width and
        ' restores the placeholder.
        vPageHTML.Append(" if($('#quicksearchwrapper').hasClass('ezfp-popout-search')){ ")
        vPageHTML.Append(" doQuickSearchBlur(); ")
        vPageHTML.Append("  $('#ezfp-qs-fields').addClass('hidden'); ")
        vPageHTML.Append("  $('#ezfp-qs-help-btn').addClass('hidden'); ")
        vPageHTML.Append("  $('#ezfp-qs-adv-btn').addClass('ezfp-inputbtn-rnd-right'); ")
        vPageHTML.Append("  $('#quicksearchwrapper').removeClass('ezfp-popout-search'); ")
        vPageHTML.Append("  $('#quicksearch-td').css('width', ''); ")
        vPageHTML.Append("  $('#quicksearch-td').append($('#quicksearchwrapper')); ")
        vPageHTML.Append("  $('#quicksearchwrapper').css('margin-left','10px'); ")
        vPageHTML.Append("  $('#quicksearch').addClass('input-ezfpquicksearch'); ")
        vPageHTML.Append("  $('#quicksearchwrapper').removeClass('input-group-lg'); ")
        vPageHTML.Append("      $('#quicksearch').attr('placeholder','" & IIf(mType = 0, "Search videos", "Search images") & "'); ")
        ' Styling on return depends on the query. An empty box goes back to the plain look, while
        ' a box still holding text keeps a smaller highlight.
        vPageHTML.Append("      if($('#quicksearch').val() == ''){ ")

        ' For IEVersion 9 or lower the empty value is written again; these versions also get the
        ' placeholder() call emitted at the end of the script.
        If IEVersion <= 9 Then
            vPageHTML.Append(vbTab & "        $('#quicksearch').val('');")
        End If

        vPageHTML.Append(vbTab & "        $('#quicksearch').removeClass('form-control-highlight').addClass('input-group-control');")
        vPageHTML.Append(vbTab & "        $('#quicksearchwrapper > span.input-group-addon').removeClass('input-group-control-highlight').addClass('input-group-control');")
        vPageHTML.Append(vbTab & "    } else { ")
        vPageHTML.Append(vbTab & "        $('#quicksearch').removeClass('form-control-highlight').addClass('form-control-highlight-sm');")
        vPageHTML.Append(vbTab & "    }")
        vPageHTML.Append(vbTab & "$('#quicksearchwrapper > span.input-group-addon').addClass('input-group-addon-sm');")
        ' The panel slides closed last, after the wrapper has been moved out of it.
        vPageHTML.Append("  $('#ezfp-quicksearch-panel').slideToggle('fast'); ")
        vPageHTML.Append(" } ")
        vPageHTML.Append("}")

        '#ezfp-quicksearch-content' HOVER 
        vPageHTML.Append("$('#ezfp-quicksearch-content').mouseenter(function(event) { ")
        ' qsFocus records whether the pointer is over the content area; the panel's click handler
        ' reads it.
        vPageHTML.Append(" qsFocus = true;")
        vPageHTML.Append("});")
        vPageHTML.Append("$('#ezfp-quicksearch-content').mouseleave(function(event) { ")
        vPageHTML.Append(" qsFocus = false;")
        vPageHTML.Append("});")

        '//clicking on #ezfp-quicksearch-panel-close or #ezfp-quicksearch-panel should close the quick search panel
        '//but NOT if the mouse is over the #ezfp-quicksearch-content element
        vPageHTML.Append("$('#ezfp-quicksearch-panel-close, #ezfp-quicksearch-panel').click(function(event) { ")
        ' The content column sits inside the panel, so clicks in it bubble up to this handler;
        ' checking qsFocus stops those clicks from closing the overlay.
        vPageHTML.Append("  if (!qsFocus){ ")
        vPageHTML.Append("    closeEZFPQuickSearchPanel(); ")
        vPageHTML.Append("  } ")
        vPageHTML.Append("});")

        ' All '.typeahead' inputs are bound to the suggestion engine. autoSelect false stops the
        ' first suggestion from being picked automatically, and showHintOnFocus false keeps the
        ' list closed until typing starts.
        vPageHTML.Append("inputezfpQuickSearch = $('.typeahead').typeahead({ ")
        vPageHTML.Append("  items: 'all',")
        vPageHTML.Append("  source:ezfpQuickSearchSuggestions.ttAdapter(), ")
        vPageHTML.Append("  fitToElement: true, ")
        vPageHTML.Append("  autoSelect: false, ")
        vPageHTML.Append("  showHintOnFocus: false ")
        vPageHTML.Append("}); ")

        vPageHTML.Append("$('ul.ezfp-dropdown-menu > li > a').click(function(event) {")
        ' Menu entries send the media type and their data-qs attribute to the host.
        ' stopPropagation keeps the click from reaching the panel handler and closing the overlay.
        vPageHTML.Append("  window.external.doToggleEZFPQuickSearchOptions(" & mType & ", $(this).attr('data-qs')); ")
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")

        vPageHTML.Append("$('#ezfp-qs-search-btn').click(function(event) {")
        vPageHTML.Append("  doQuickSearch(); ")
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")
        vPageHTML.Append("$('#ezfp-qs-adv-btn').click(function(event) {")
        vPageHTML.Append("  window.external.openSearch(); ")
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")
        vPageHTML.Append("$('#ezfp-qs-help-btn').click(function(event) {")
        vPageHTML.Append("  $('#ezfp-quicksearchhelp').toggle(); ")
        vPageHTML.Append("  $('#quicksearch').focus(); ")
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")
        vPageHTML.Append("$('#ezfp-qs-save-btn').click(function(event) {")
        ' Save and clear call different host methods for each media type. For any mType other than
        ' 0 or 1, these handlers only stop propagation.
        Select Case mType
            Case 0 : vPageHTML.Append(" window.external.doMovieNavigate(11); ")
            Case 1 : vPageHTML.Append(" window.external.doPictureOptions(10); ")
        End Select
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")
        vPageHTML.Append("$('#ezfp-qs-clear-btn').click(function(event) {")
        Select Case mType
            Case 0 : vPageHTML.Append(" window.external.doMovieNavigate(33); ")
            Case 1 : vPageHTML.Append(" window.external.navPicturesBack(1); ")
        End Select
        vPageHTML.Append("  event.stopPropagation(); ")
        vPageHTML.Append("});")
        vPageHTML.Append("function doQuickSearch(){")
        ' The raw box value is passed to the host untrimmed.
        vPageHTML.Append(vbTab & "window.external.doQuickSearch($('#quicksearch').val()); ")
        vPageHTML.Append("}")
        ' Shared by blur and close. It re-enables keyboard shortcuts and tells the host the
        ' quick-search input lost focus, the reverse of the focus handler.
        vPageHTML.Append("function doQuickSearchBlur(){ ")
        vPageHTML.Append("      window.external.toggleKeyboardShortcuts(1);")
        vPageHTML.Append("      window.external.doToggleInputFieldFocus(0, 'quicksearch');")
        vPageHTML.Append("}")

        vPageHTML.Append("function ezfpClearQSMenuTimer(){  ")
        ' Cancels the pending menu timer once one has been started. clearTimeout on a timer that
        ' already fired does nothing, so calling this after the menu event causes no harm.
        vPageHTML.Append("      if (hotKeyQuickSearchTmrRunning == true){clearTimeout(tmrQuickSearchOptions);}")
        vPageHTML.Append("}")
        vPageHTML.Append("$('#quicksearch').keyup(function(event) { ")
        vPageHTML.Append("switch (event.which) {    ")

        '// enter key
        vPageHTML.Append("  case 13: ")
        ' Enter cancels any pending menu update before searching, so the menu is not requested
        ' after the search has started.
        vPageHTML.Append(vbTab & "    event.preventDefault(); ")
        vPageHTML.Append("      ezfpClearQSMenuTimer(); ")
        vPageHTML.Append(vbTab & "    doQuickSearch(); ")
        vPageHTML.Append(vbTab & "    break; ")

        '// esc key
        vPageHTML.Append("  case 27: ")
        vPageHTML.Append("      closeEZFPQuickSearchPanel(); ")
        vPageHTML.Append(vbTab & "    break; ")

        '// up & down key
        vPageHTML.Append("  case 38: ")
        ' Up and down arrows are left alone, so moving through the suggestion list does not
        ' restart the menu timer.
        vPageHTML.Append(vbTab & "    break; ")
        vPageHTML.Append("  case 40: ")
        vPageHTML.Append(vbTab & "    break; ")
        'hotkeys
        vPageHTML.Append("  default: ")
        ' Every other key debounces the menu: the previous timer is cancelled and a new 300 ms one
        ' is started. Example: typing "cat" with less than 300 ms between keys makes one host call
        ' with "cat", 300 ms after the "t".
        vPageHTML.Append("      ezfpClearQSMenuTimer(); ")
        vPageHTML.Append("      tmrQuickSearchOptions = setTimeout(function(){ezfpQSMenuEvent();}, 300); ")
        vPageHTML.Append("      hotKeyQuickSearchTmrRunning = true;")
        vPageHTML.Append(vbTab & "    break; ")

        vPageHTML.Append("}")


        vPageHTML.Append("});")


        vPageHTML.Append("$('#quicksearch').dblclick(function() { ")
        ' Double-click selects the entire query.
        vPageHTML.Append(vbTab & "$('#quicksearch').select(); ")
        vPageHTML.Append("});")


        vPageHTML.Append("function ezfpQSMenuEvent(){ ")
        ' Runs when the debounce timer expires. It asks the host for a menu only while the overlay
        ' is open, so a timer that fires after closing does nothing.
        vPageHTML.Append(" if($('#quicksearchwrapper').hasClass('ezfp-popout-search')){ ")
        vPageHTML.Append("      window.external.doShowQuickSearchMenu($('#quicksearch').val()); ")
        vPageHTML.Append(" } ")
        vPageHTML.Append("}")

        ' Runs as the completion callback of the opening slide, once the panel is visible. It
        ' shows the extra buttons, switches to the large highlight styles and refocuses the box.
        ' Focusing again re-enters the focus handler, but the popout class is already set, so only
        ' the host notifications repeat. The value is cleared and restored before select(),
        ' leaving the full query selected so new typing replaces it.
        vPageHTML.Append("function ezfpPopoutEvent(){ ")
        vPageHTML.Append("  $('#ezfp-qs-fields').removeClass('hidden'); ")
        vPageHTML.Append("  $('#ezfp-qs-help-btn').removeClass('hidden'); ")
        vPageHTML.Append("  $('#ezfp-qs-adv-btn').removeClass('ezfp-inputbtn-rnd-right'); ")
        vPageHTML.Append(vbTab & "$('#quicksearch').removeClass('input-group-control').removeClass('form-control-highlight-sm').addClass('form-control-highlight');")
        vPageHTML.Append(vbTab & "$('#quicksearchwrapper > span.input-group-addon').removeClass('input-group-control').addClass('input-group-control-highlight');")
        vPageHTML.Append("  window.external.doHideEZFPTooltip();")
        vPageHTML.Append(" $('#quicksearch').focus(); ")
        vPageHTML.Append(" var _val = $('#quicksearch').val(); ")
        vPageHTML.Append(" $('#quicksearch').val(''); ")
        vPageHTML.Append(" $('#quicksearch').val(_val); ")
        vPageHTML.Append(" $('#quicksearch').select(); ")
        vPageHTML.Append("}")

        ' Focus is the entry point into the overlay. It disables the host's keyboard shortcuts so
        ' keys reach the input and, if the box is not already popped out, builds the popout state.
        vPageHTML.Append("$('#quicksearch').focus(function() { ")
        vPageHTML.Append(" window.external.doHideEZFPTooltip();")
        vPageHTML.Append(" window.external.toggleKeyboardShortcuts(0);")
        vPageHTML.Append(" window.external.doToggleInputFieldFocus(1, 'quicksearch');")
        vPageHTML.Append(" if(!$('#quicksearchwrapper').hasClass('ezfp-popout-search')){ ")
        vPageHTML.Append("  $('#quicksearch').removeClass('input-ezfpquicksearch'); ")
        vPageHTML.Append("  $('#quicksearch').attr('placeholder',''); ")
        ' The toolbar cell's current width is fixed in pixels before the wrapper leaves it, so the
        ' empty cell keeps its size. Closing clears the width again.
        vPageHTML.Append("  $('#quicksearch-td').css('width', $('#quicksearch-td').width() + 'px'); ")
        vPageHTML.Append("  $('#quicksearchwrapper').addClass('ezfp-popout-search'); ")
        vPageHTML.Append("  $('#quicksearchwrapper').addClass('input-group-lg'); ")
        ' jQuery append moves the existing wrapper element, with its handlers and value, into the
        ' overlay content column.
        vPageHTML.Append("  $('#ezfp-quicksearch-content').append($('#quicksearchwrapper')); ")
        vPageHTML.Append("  $('#quicksearchwrapper').css('margin-left','0px'); ")
        vPageHTML.Append(vbTab & "$('#quicksearchwrapper > span.input-group-addon').removeClass('input-group-addon-sm');")
        vPageHTML.Append("  $('#ezfp-quicksearch-panel').slideToggle('fast', function(){ ezfpPopoutEvent(); }); ")
        vPageHTML.Append(" } ")
        vPageHTML.Append("});")

        vPageHTML.Append("$('#quicksearch').blur(function() { ")
        vPageHTML.Append(" doQuickSearchBlur();")
        vPageHTML.Append("});")

        ' For IEVersion 9 or lower, placeholder() is also called on the box.
        If IEVersion <= 9 Then
            vPageHTML.Append(" $('#quicksearch').placeholder(); ")
        End If

        vPageHTML.Append(" }); ")

        vPageHTML.Append("</script>")
    End Sub

    ''' <summary>
    ''' Builds the overlay markup that the script above drives: a close glyph, a heading, an empty
    ''' content column that receives the search wrapper on focus, and a hidden help row.
    ''' </summary>
    Private Sub doAddQuickSearchPanel(ByRef vPageHTML As System.Text.StringBuilder, mType As Integer)
        Dim media As String = If(mType = 0, "videos", "images")
        Dim divStart As String = "<div style=""display:block; margin-bottom:8px;"">"
        vPageHTML.Append("<div class='ezfp-quicksearch-panel' id='ezfp-quicksearch-panel'>")
        vPageHTML.Append("    <span id='ezfp-quicksearch-panel-close' class='ezfp-quicksearch-panel-close glyphicon glyphicon-remove'></span>")

        ' When IEVersion is below 9, the container is narrowed to 60% width.
        vPageHTML.Append("<div class=""container"" style=""margin-top:100px;" & If(IEVersion < 9, " width:60%;", "") & """>")
        vPageHTML.Append("    <div class=""row"">")
        vPageHTML.Append("                <div class=""col-md-2""></div>")
        vPageHTML.Append("                <div class=""col-md-8"" id=""ezfp-quicksearch-content-label"">")
        vPageHTML.Append("                      <h3>Search " & If(mType = 0, "videos", "images") & "</h3>")
        vPageHTML.Append("                </div>")
        vPageHTML.Append("                <div class=""col-md-2""></div>")
        vPageHTML.Append("     </div>")
        vPageHTML.Append("    <div class=""row"">")
        vPageHTML.Append("                <div class=""col-md-2""></div>")
        ' Left empty here; the focus handler appends #quicksearchwrapper into it.
        vPageHTML.Append("                <div class=""col-md-8"" id=""ezfp-quicksearch-content""></div>")
        vPageHTML.Append("                <div class=""col-md-2""></div>")
        vPageHTML.Append("     </div>")

        ' The help row starts with display:none, and the help button's toggle() shows and hides
        ' it.
        vPageHTML.Append("    <div id=""ezfp-quicksearchhelp"" class=""row"" style=""margin-top:50px; display:none;"">")
        vPageHTML.Append("                <div class=""col-md-2""></div>")
        ' Tips are separated by "~", and each "~" is replaced by a closing div plus divStart, so
        ' every tip becomes its own block div. The leading divStart opens the first tip, and the
        ' trailing "</div></div>" closes the last tip and the column. Example: "Search Tips:~Use
        ' *" becomes divStart + "Search Tips:</div>" + divStart + "Use *". A tip containing "~"
        ' would therefore be split.
        vPageHTML.Append("                <div class=""col-md-8"" id=""ezfp-quicksearchhelp-content"">" & divStart &
                         ("Search Tips:~Use * (asterisk) as a wildcard~Use "" "" (quotes) to search for an exact match" &
                         "~A : find " & media & " that contain A" &
                         "~A* : find " & media & " that start with A" &
                         "~*A : find " & media & " that end with A" &
                         "~A B or A AND B : find " & media & " that contain A and B or B and A" &
                         "~A,B or A OR B : find " & media & " that contain A or B" &
                         "~A -B : find " & media & " that contain A and NOT B" &
                         "~""ABC"" : find " & media & " that have an exact match on ABC").Replace("~", "</div>" & divStart) &
                         "</div></div>")

        vPageHTML.Append("                <div class=""col-md-2""></div>")
        vPageHTML.Append("     </div>")

        vPageHTML.Append("</div>")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' Tag filter panels hold a single Tag control. The type code 5 and the id "ezfp-filter-tag"
    ''' match the keys used by getImageTagFilterValue and setImageTagFilterValue.
    ''' </summary>
    Private Sub doAddImageTagFilterPanel(ByRef vPageHTML As System.Text.StringBuilder)

        ' All four panel builders use the same element id, so only one of them belongs on a page.
        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")

        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")
        doCreateFilterControls(vPageHTML, 5, "ezfp-filter-tag", 1, "Tag", "", False)
        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' Video tag version, using type code 4 to match the video tag filter object.
    ''' </summary>
    Private Sub doAddVideoTagFilterPanel(ByRef vPageHTML As System.Text.StringBuilder)

        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")

        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")
        doCreateFilterControls(vPageHTML, 4, "ezfp-filter-tag", 1, "Tag", "", False)
        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' Folder panels add a second control for the empty-folder switch, whose value the getter
    ''' reports as "X" or an empty string. Type code 3 selects the video folder filters.
    ''' </summary>
    Private Sub doAddVideoFolderFilterPanel(ByRef vPageHTML As System.Text.StringBuilder)
        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")
        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")
        doCreateFilterControls(vPageHTML, 3, "ezfp-filter-foldername", 1, "Folder", "", False)
        doCreateFilterControls(vPageHTML, 3, "ezfp-filter-emptyfolders", 4, "Hide empty folders", "", False)
        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub
    ''' <summary>
    ''' Same layout, with type code 2 for the image folder filters.
    ''' </summary>
    Private Sub doAddImageFolderFilterPanel(ByRef vPageHTML As System.Text.StringBuilder)
        vPageHTML.Append("<div class='ezfp-filter-panel ezfp-allow-togglepanel' id='ezfp-filter-panel'>")
        vPageHTML.Append("<table class=""ezfp-filter-table"">")
        vPageHTML.Append("<tr>")
        doCreateFilterControls(vPageHTML, 2, "ezfp-filter-foldername", 1, "Folder", "", False)
        doCreateFilterControls(vPageHTML, 2, "ezfp-filter-emptyfolders", 4, "Hide empty folders", "", False)
        vPageHTML.Append("</tr>")
        vPageHTML.Append("</table> ")
        vPageHTML.Append("</div>")
    End Sub

#End Region

End Class
