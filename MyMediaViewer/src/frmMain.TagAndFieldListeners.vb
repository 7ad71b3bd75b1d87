' Builds the JavaScript that the media pages use to call back into the host form through
' window.external, and appends it to a page's StringBuilder. Each builder writes jQuery handlers
' delegated from body, so elements rendered later still respond: tag hover and expansion, lasso
' selection, in-place name editing, and breadcrumb navigation. When bypassScriptTag is False, a
' builder wraps its output in its own script tag and document.ready block. When it is True, the
' caller must supply that wrapper, and several builders can then share one block and its globals.
' The scripts read the page globals ezfp_background_edit and ezfp_iso_container_height but never
' declare them. initFilterFolderOption instead runs its script directly in one of the two browser
' controls.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports MyMediaViewer.module2
Imports System.ComponentModel
Imports SharpCompress
Imports System.Data
Imports System.Data.Entity.Validation
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.Linq
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports SharpCompress.Common
Imports SharpCompress.Archive
Imports Shell32
Imports ExpTreeLib
Imports System.Media
Imports HtmlAgilityPack
Imports MadMilkman.Ini
Imports WMPLib
Imports MyMediaViewer.EZFPCommand
Imports VS = MyMediaViewer.ezfpVideoScreenshot
Imports Newtonsoft.Json
Imports MyMediaViewer.HotSocket
Imports System.Text.Encoding
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports MatroskaTags
Imports MediaInfoNET

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "initPlaylistInputEvents"
    ''' <summary>
    ''' Emits the tag-area script. Entering a div.advanced_tags starts a 400 ms timer that expands
    ''' the area, and leaving it clears the timer, so a quick pass over the area expands nothing. A
    ''' non-blank ID takes precedence and expands that fixed item without scrolling. Otherwise
    ''' parentIDSelector is pasted in as raw JavaScript that must yield a jQuery object, because
    ''' .attr('data-id') and .css() are called on it. If both are blank, hovering only toggles
    ''' scrollbars. With ID "12" and app '_tags', the area '#12_tags' is expanded and '#12' +
    ''' divHighlightIdentifier is marked.
    ''' </summary>
    Public Sub doAddTagEventListeners(ByRef vPageHTML As System.Text.StringBuilder, Optional bypassScriptTag As Boolean = False, Optional ByVal ID As String = "", Optional ByVal parentIDSelector As String = "", Optional ByVal showTagsAndCast As Boolean = False, Optional ByVal divHighlightIdentifier As String = "_mvtable")


        ' Passed as the duration argument of addClass, so the class change is given 10 ms before
        ' the callback runs.
        Dim collapseDelay As Integer = 10


        ' Opens the wrapper only when the caller has not supplied one; the matching close at the
        ' end uses the same test, so the two always pair.
        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If


        ' These three globals are shared by every handler below: the pending expand timer, the
        ' selector of the currently expanded tag area, and the selector of the item highlighted
        ' with it.
        vPageHTML.Append("var tagHoverTmr; ")
        vPageHTML.Append("var tagHoverSelector = ''; ")
        vPageHTML.Append("var tagHoverId = ''; ")
        ' Removes both the expanded and the highlight classes, then blanks the selectors so a
        ' later call does nothing until expandTagArea sets them again.
        vPageHTML.Append("function collapseTagHover(){")
        vPageHTML.Append("  if(tagHoverSelector != ''){ ")
        vPageHTML.Append("     $(tagHoverSelector).removeClass('advanced_tags_expanded'); ")
        vPageHTML.Append("     tagHoverSelector = ''; ")
        vPageHTML.Append("  }")
        vPageHTML.Append("  if(tagHoverId != ''){ ")
        vPageHTML.Append("     $(tagHoverId).removeClass('ezfp-iso-detail-expanded'); ")
        vPageHTML.Append("     tagHoverId = ''; ")
        vPageHTML.Append("  }")
        vPageHTML.Append("} ")

        ' Remembers the previously expanded area only when it differs from the new one. The old
        ' area is collapsed inside the addClass callback, after the new one has its class, so
        ' hovering the same area twice never collapses it.
        vPageHTML.Append("function expandTagArea(id, ensureVisible, app){ ")
        vPageHTML.Append("    var collapsetagHoverSelector = ''; ")
        vPageHTML.Append("    if(tagHoverSelector != '#' + id + app){collapsetagHoverSelector = tagHoverSelector;} ")
        vPageHTML.Append("    tagHoverSelector = '#' + id + app;")
        ' The highlight target is the item id plus divHighlightIdentifier. With the default
        ' '_mvtable', id '7' gives '#7_mvtable'.
        vPageHTML.Append("    tagHoverId = '#' + id + '" & divHighlightIdentifier & "';")
        ' Items that already carry mediaitemhighlight keep that look and do not get the extra
        ' expanded-detail class.
        vPageHTML.Append("    if(!$(tagHoverId).hasClass('mediaitemhighlight')){$(tagHoverId).addClass('ezfp-iso-detail-expanded');}")
        vPageHTML.Append("    $(tagHoverSelector).addClass('advanced_tags_expanded', " & collapseDelay & ", function(){")
        vPageHTML.Append("              if(collapsetagHoverSelector != ''){ ")
        vPageHTML.Append("                  $(collapsetagHoverSelector).removeClass('advanced_tags_expanded'); ")
        vPageHTML.Append("                  collapsetagHoverSelector = ''; ")
        vPageHTML.Append("              }")
        ' Only the parentIDSelector path asks for this. When '#id_td' is not fully inside
        ' '#container' and its bottom reaches past the container, the container is stretched to
        ' that bottom and isotope re-lays out. For example, top 500 plus height 120 gives 620;
        ' against a 600 px container, the height becomes 620.
        vPageHTML.Append("              if (ensureVisible){ ")
        vPageHTML.Append("                  var _myElement = $('#' + id + '_td')[0]; ")
        vPageHTML.Append("                  var position = $(_myElement).position(); ")
        vPageHTML.Append("                  if (isElementSideInViewport(_myElement, 3, 'container', false) !== true){ ")
        vPageHTML.Append("                      var bottomPosition = (position.top + $(_myElement).height()); ")
        vPageHTML.Append("                      if(bottomPosition >= $('#container').height()){ ")
        ' The zero test saves the original container height only on the first stretch. Later
        ' expansions skip the resize until something resets ezfp_iso_container_height to 0.
        vPageHTML.Append("                          if(ezfp_iso_container_height == 0){ezfp_iso_container_height = $('#container').height(); $('#container').height(bottomPosition); $('#container').isotope( 'reLayout' );}")
        vPageHTML.Append("                      } ")
        vPageHTML.Append("                  } ")
        vPageHTML.Append("              } ")
        vPageHTML.Append("  });  ")
        vPageHTML.Append("} ")

        ' Hovering a tag span asks the host to show the image for that tag's idx and name, and
        ' leaving it asks the host to hide it again.
        vPageHTML.Append("$('body').on('mouseover', 'span.ezfptagsearch-u', function(event){ ")
        vPageHTML.Append("     window.external.doShowTagImageByIdx($(this).data('idx'), $(this).data('tag')); ")
        vPageHTML.Append("}).on('mouseout', 'span.ezfptagsearch-u', function(event){ ")
        vPageHTML.Append("     window.external.doHideTagImage(); ")
        vPageHTML.Append("}).on('mouseenter', 'div.advanced_tags', function(){ ")
        ' The scrollbar appears only while the pointer is inside, so idle tag areas stay clipped.
        vPageHTML.Append("     $(this).css('overflow-y','auto'); ")
        ' With showTagsAndCast, each hovered area names its own suffix in data-app. Otherwise
        ' every area is treated as the '_tags' variant.
        If showTagsAndCast Then
            vPageHTML.Append("     var app = $(this).attr('data-app'); ")
        Else
            vPageHTML.Append("     var app = '_tags'; ")
        End If
        If ID.Trim.Length > 0 Then
            vPageHTML.Append("tagHoverTmr = setTimeout(function(){")
            vPageHTML.Append("    expandTagArea('" & ID & "', false, app); ")
            vPageHTML.Append("}, 400);")
        ElseIf parentIDSelector.Trim.Length > 0 Then
            vPageHTML.Append("    var mid = " & parentIDSelector & ".attr('data-id'); ")
            vPageHTML.Append("    var pdiv = " & parentIDSelector & "; ")
            vPageHTML.Append("tagHoverTmr = setTimeout(function(){")
            vPageHTML.Append("    expandTagArea(mid, true, app); ")
            vPageHTML.Append("    pdiv.css('z-index','100');  ")
            vPageHTML.Append("}, 400);")
        End If
        ' Leaving cancels only an expansion that has not started yet. An area that is already
        ' expanded stays open until another area replaces it or collapseTagHover runs.
        vPageHTML.Append("}).on('mouseleave', 'div.advanced_tags', function(){ ")
        vPageHTML.Append("      clearTimeout(tagHoverTmr); ")
        vPageHTML.Append("     $(this).css('overflow-y','hidden'); ")
        vPageHTML.Append("}).on('mouseenter', 'div.playlistdetails', function(){ ")
        vPageHTML.Append("     $(this).css('overflow-x','auto'); ")
        vPageHTML.Append("}).on('mouseleave', 'div.playlistdetails', function(){ ")
        vPageHTML.Append("     $(this).css('overflow-x','hidden'); ")
        ' Propagation is stopped so a tag click starts a quick tag search without also reaching
        ' the click handlers of the item around it.
        vPageHTML.Append("}).on('click', 'span.ezfptagsearch', function(event){ ")
        vPageHTML.Append("     window.external.doAdvancedQuickTagSearch($(this).data('tag')); ")
        vPageHTML.Append("     event.stopPropagation(); ")
        ' Sends the tag's owner id, its idx and its clip value to the host delete handler.
        vPageHTML.Append("}).on('click', 'span.ezfp-tag-delete-small', function(event){ ")
        vPageHTML.Append("     window.external.doDeleteMediaTag($(this).data('id'), $(this).data('idx'), $(this).data('clip')); ")

        ' The small delete icon inside a tag button is shown only while that button is hovered.
        vPageHTML.Append("}).on('mouseenter', 'span.ezfp_tagpagebutton', function(){ ")
        vPageHTML.Append("    $(this).children('span.ezfp-tag-delete-small').css('visibility','visible');")

        vPageHTML.Append("}).on('mouseleave', 'span.ezfp_tagpagebutton', function(){ ")
        vPageHTML.Append("    $(this).children('span.ezfp-tag-delete-small').css('visibility','hidden');")
        vPageHTML.Append("}); ")

        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If

    End Sub
    ''' <summary>
    ''' Emits lasso-selection wiring, but only while the settings checkbox is ticked; otherwise
    ''' nothing is appended. Each media type fills in three host-call templates, and the [SELECTOR]
    ''' placeholder in them is later replaced by ui.selecting or ui.unselecting. The start callback
    ''' clears the current selection before the drag. Selecting and unselecting then call the same
    ''' host method with the element's attribute, so the script does not tell the two apart.
    ''' </summary>
    Private Sub doAddSelectable(ByRef vPageHTML As System.Text.StringBuilder, ByVal typ As mediaTypes, Optional bypassScriptTag As Boolean = False)

        If frmSettings.chkEnableSelectable.Checked Then

            Dim selectedElementHandler As String = ""
            Dim deselectStart As String = ""
            Dim ungridOnly As String = ""

            ' A type with no case here leaves all three strings empty, which still emits valid but
            ' empty callbacks. For movie, selecting becomes
            ' doSelectMovie($(ui.selecting).attr('data-position'), 9).
            Select Case typ
                Case mediaTypes.videocategory
                    deselectStart = "window.external.doClearAllSelectedVideoCategories(false, true);"
                    selectedElementHandler = "window.external.doSelectVideoCategory($([SELECTOR]).attr('data-catnum'), 9);"
                Case mediaTypes.videofolder
                    deselectStart = "window.external.doClearAllSelectedVideoFolders(false, true);"
                    selectedElementHandler = "window.external.doSelectVideoFolder($([SELECTOR]).attr('data-position'), true);"
                Case mediaTypes.movie
                    deselectStart = "window.external.doClearAllSelectedVideos(true);"
                    selectedElementHandler = "window.external.doSelectMovie($([SELECTOR]).attr('data-position'), 9);"
                    ungridOnly = "window.external.videogrid_doToggleRowSelection($([SELECTOR]).find('span.ezfp-hover-image-container').attr('data-position'), true, true, false);"
                Case mediaTypes.category
                    deselectStart = "window.external.doClearAllSelectedImageCategories(false, true);"
                    selectedElementHandler = "window.external.doSelectCategory($([SELECTOR]).attr('data-catnum'), 9);"
                Case mediaTypes.imagefolder
                    deselectStart = "window.external.doClearAllSelectedImageFolders(false, true);"
                    selectedElementHandler = "window.external.doSelectImageFolder($([SELECTOR]).attr('data-position'), true);"
                Case mediaTypes.picture
                    deselectStart = "window.external.doUnselectAllPictures(false, true);"
                    selectedElementHandler = "window.external.doSelectPicture($([SELECTOR]).attr('data-id'), 9);"
                    ungridOnly = "window.external.picturegrid_doToggleRowSelection($([SELECTOR]).find('span.ezfp-hover-image-container').attr('data-position'), true, true, false);"
                Case mediaTypes.clips
                    deselectStart = "window.external.unSelectAllClips(true);"
                    selectedElementHandler = "window.external.setcurrentClip($([SELECTOR]).attr('data-id'), 9);"
                Case mediaTypes.videotagcategory
                    deselectStart = "window.external.doClearAllSelectedVideoTagCategories(false, true);"
                    selectedElementHandler = "window.external.doSelectVideoTagCategory($([SELECTOR]).attr('data-tagcategoryidx'), $([SELECTOR]).attr('data-position'), false, true);"
                Case mediaTypes.imagetagcategory
                    deselectStart = "window.external.doClearAllSelectedImageTagCategories(false, true);"
                    selectedElementHandler = "window.external.doSelectImageTagCategory($([SELECTOR]).attr('data-tagcategoryidx'), $([SELECTOR]).attr('data-position'), false, true);"
            End Select

            If Not bypassScriptTag Then
                vPageHTML.Append("<script type='text/javascript'>")
                vPageHTML.Append("$(document).ready(function() { ")
            End If

            ' The main isotope grid is lasso-selectable by its .isotope-item tiles. The distance,
            ' snap and scroll values are passed to the selectableScroll plugin as written.
            vPageHTML.Append("$('#maincontainer').selectableScroll({")

            vPageHTML.Append("filter: '.isotope-item'")
            vPageHTML.Append(",distance : 100")
            vPageHTML.Append(",scrollSnapY: 20")
            vPageHTML.Append(",scrollAmount: 25")
            vPageHTML.Append(",start: function( event, ui ) { ")
            vPageHTML.Append(deselectStart)
            vPageHTML.Append("}")
            vPageHTML.Append(",selecting: function( event, ui ) { ")
            vPageHTML.Append(selectedElementHandler.Replace("[SELECTOR]", "ui.selecting"))
            vPageHTML.Append("}")
            vPageHTML.Append(",unselecting: function( event, ui ) { ")
            vPageHTML.Append(selectedElementHandler.Replace("[SELECTOR]", "ui.unselecting"))
            vPageHTML.Append("}")
            vPageHTML.Append("});")

            ' Movies and pictures also have a row grid, so a second selectable is attached to its
            ' viewport. It uses the ungridOnly call, which reads data-position from the row's
            ' hover-image container, but shares the same deselect-on-start call.
            Select Case typ
                Case mediaTypes.movie, mediaTypes.picture
                    vPageHTML.Append("$('.slick-viewport').selectableScroll({")

                    vPageHTML.Append("filter: '.slick-row'")
                    vPageHTML.Append(",distance : 100")
                    vPageHTML.Append(",scrollSnapY: 20")
                    vPageHTML.Append(",scrollAmount: 25")
                    vPageHTML.Append(",start: function( event, ui ) { ")
                    vPageHTML.Append(deselectStart)
                    vPageHTML.Append("}")
                    vPageHTML.Append(",selecting: function( event, ui ) { ")
                    vPageHTML.Append(ungridOnly.Replace("[SELECTOR]", "ui.selecting"))
                    vPageHTML.Append("}")
                    vPageHTML.Append(",unselecting: function( event, ui ) { ")
                    vPageHTML.Append(ungridOnly.Replace("[SELECTOR]", "ui.unselecting"))
                    vPageHTML.Append("}")
                    vPageHTML.Append("});")
            End Select

            If Not bypassScriptTag Then
                vPageHTML.Append("  }); ")
                vPageHTML.Append("</script>")
            End If

        End If


    End Sub
#End Region


#Region "initEditableFieldEvents"


    ''' <summary>
    ''' When True, doAddEditableFieldEvents appends nothing, so no in-place editing is wired into
    ''' the page.
    ''' </summary>
    Private disableEditableFields As Boolean = False

    ''' <summary>
    ''' Emits the in-place rename script. typ 0 reads iVideoPage and any other typ reads iImagePage,
    ''' and that page number picks the host-call variant. Page 0 means video whatever typ is. Page 1
    ''' means video folder for typ 0 and image category for typ 1. Page 2 means image folder and
    ''' page 3 means video category. Any other combination leaves every flag False and falls to the
    ''' generic data-id/data-position/data-type calls. For example, typ 1 with iImagePage 1 selects
    ''' the image-category variant.
    ''' </summary>
    Private Sub doAddEditableFieldEvents(ByRef vPageHTML As System.Text.StringBuilder, ByVal typ As Integer, Optional ByVal bypassScriptTag As Boolean = False)

        If disableEditableFields Then Exit Sub

        Dim is_video As Boolean = False
        Dim is_video_folder As Boolean = False
        Dim is_video_category As Boolean = False
        Dim is_image_folder As Boolean = False
        Dim is_image_category As Boolean = False

        Dim gvp_typ As Integer = If(typ = 0, iVideoPage, iImagePage)

        ' When page 1 is paired with a typ other than 0 or 1, no flag is set and the generic
        ' branch applies.
        Select Case gvp_typ
            Case 0
                is_video = True
            Case 1
                Select Case typ
                    Case 0
                        is_video_folder = True
                    Case 1
                        is_image_category = True
                End Select
            Case 2
                is_image_folder = True
            Case 3
                is_video_category = True
        End Select

        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If

        ' Shared edit state: EZFPInputTmr delays hiding the input, and EZFPEditTmr closes a
        ' 2-second window for the second click. EZFPEditID and the two timestamps identify and
        ' time that click pair. EZFPTiming is true while a first click waits for its partner.
        ' EZFPNoBlurEvent stops the next blur from committing.
        vPageHTML.Append("var EZFPInputTmr; ")
        vPageHTML.Append("var EZFPEditTmr; ")
        vPageHTML.Append("var EZFPEditID = ''; ")
        vPageHTML.Append("var EZFPStartClick, EZFPEndClick; ")
        vPageHTML.Append("var EZFPTiming = false; ")
        vPageHTML.Append("var EZFPNoBlurEvent = false; ")
        ' Closes the editor. It first gives keyboard shortcuts and input focus back to the host.
        ' Mode 0, reached from Escape, calls doEZFPEditableInput with command 0 and no text. Mode
        ' 1, reached from Enter or blur, sends the input's current value through
        ' doEZFPEditableUpdate. The type flags decide which data attributes identify the edited
        ' object.
        vPageHTML.Append("function doHideEZFPInput(that, i){ ")
        vPageHTML.Append("      window.external.toggleKeyboardShortcuts(1); ")
        vPageHTML.Append("      window.external.doToggleInputFieldFocus(0, 'ezfp-editable-input'); ")
        ' The outermost div.hvitem ancestor's data-catnum is compared as the string '0'. A match
        ' switches the host to object context 1 and keys by data-position and data-root; any other
        ' value uses context 0 and data-catnum.
        vPageHTML.Append("      var ezfpcatnum = $(that).parents('div.hvitem').last().attr('data-catnum'); ")
        vPageHTML.Append("      switch (i) {    ")
        vPageHTML.Append("          case 0: ")
        If is_video Then
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-catnum'), 0, that.attr('data-parentid'), 0); ")
        ElseIf is_image_category Then
            vPageHTML.Append("  if(ezfpcatnum == '0'){")
            vPageHTML.Append("              window.external.doSetImageObjectContext(1); ")
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-position'), that.attr('data-root'), that.attr('data-parentid'), 0); ")
            vPageHTML.Append("  } else {")
            vPageHTML.Append("              window.external.doSetImageObjectContext(0); ")
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-catnum'), 0, that.attr('data-parentid'), 0); ")
            vPageHTML.Append("  }")
        ElseIf is_video_folder Then
            vPageHTML.Append("  if(ezfpcatnum == '0'){")
            vPageHTML.Append("              window.external.doSetVideoObjectContext(1); ")
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-position'), that.attr('data-root'), that.attr('data-parentid'), 0); ")
            vPageHTML.Append("  } else {")
            vPageHTML.Append("              window.external.doSetVideoObjectContext(0); ")
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-catnum'), 0, that.attr('data-parentid'), 0); ")
            vPageHTML.Append("  }")
        ElseIf is_video_category Then
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-position'), 0, that.attr('data-parentid'), 0); ")
        Else
            vPageHTML.Append("              window.external.doEZFPEditableInput(0, that.attr('data-id'), that.attr('data-position'), that.attr('data-parentid'), that.attr('data-type')); ")
        End If
        vPageHTML.Append("	            break; ")
        vPageHTML.Append("          case 1: ")
        If is_video Then
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-catnum'), 0, that.attr('data-parentid'), 0, that.val()); ")
        ElseIf is_image_category Then
            vPageHTML.Append("  if(ezfpcatnum == '0'){")
            vPageHTML.Append("              window.external.doSetImageObjectContext(1); ")
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-position'), that.attr('data-root'), that.attr('data-parentid'), 0, that.val()); ")
            vPageHTML.Append("  } else {")
            vPageHTML.Append("              window.external.doSetImageObjectContext(0); ")
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-catnum'), 0, that.attr('data-parentid'), 0, that.val()); ")
            vPageHTML.Append("  }")
        ElseIf is_video_folder Then
            vPageHTML.Append("  if(ezfpcatnum == '0'){")
            vPageHTML.Append("              window.external.doSetVideoObjectContext(1); ")
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-position'), that.attr('data-root'), that.attr('data-parentid'), 0, that.val()); ")
            vPageHTML.Append("  } else {")
            vPageHTML.Append("              window.external.doSetVideoObjectContext(0); ")
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-catnum'), 0, that.attr('data-parentid'), 0, that.val()); ")
            vPageHTML.Append("  }")
        ElseIf is_video_category Then
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-position'), 0, that.attr('data-parentid'), 0, that.val()); ")
        Else
            vPageHTML.Append("              window.external.doEZFPEditableUpdate(that.attr('data-id'), that.attr('data-position'), that.attr('data-parentid'), that.attr('data-type'), that.val()); ")
        End If
        vPageHTML.Append("	            break; ")
        vPageHTML.Append("      }")
        vPageHTML.Append("}")
        ' Hiding waits 300 ms for Escape and 100 ms for a commit. Because the focus handler clears
        ' this timer, refocusing the input within that time cancels the pending hide.
        vPageHTML.Append("function initEZFPInputTmr(that, i){ ")
        vPageHTML.Append("      var mytime = (i == 0) ? 300 : 100; ")
        vPageHTML.Append("      EZFPInputTmr = setTimeout(function(){doHideEZFPInput(that, i);}, mytime);")
        vPageHTML.Append("}")
        vPageHTML.Append("function clearEZFPInputTmr(){ ")
        vPageHTML.Append("      clearTimeout(EZFPInputTmr); ")
        vPageHTML.Append("}")
        ' Opens the editor through the host with the given command, then focuses and selects the
        ' input so typing replaces the old text. The event is consumed so it does not bubble
        ' further.
        vPageHTML.Append("function doEZFPEditEvent(cmd, id, idx, divID, typ, e){ ")
        vPageHTML.Append("      window.external.doEZFPEditableInput(cmd, id, idx, divID, typ); ")
        vPageHTML.Append("      $('#ezfp-editable-input').focus(); ")
        vPageHTML.Append("      $('#ezfp-editable-input').select(); ")
        vPageHTML.Append("      e.preventDefault();  ")
        vPageHTML.Append("      e.stopPropagation();  ")
        vPageHTML.Append("}")

        ' Image-folder pages add a handler for div.gezfp-editable that reads ids from its
        ' .gezfp-editable-child. The other pages start the same jQuery chain from body with no
        ' extra handler, so the .on calls that follow attach to body either way.
        If is_image_folder Then
            vPageHTML.Append("  $('body').on('click', 'div.gezfp-editable', function(e){ ")
            vPageHTML.Append("      var dataID = $(this).children('.gezfp-editable-child').attr('data-id'); ")
            ' A first click opens a 2-second window. A second click on the same id more than 300
            ' ms later starts editing, while one at 300 ms or less is passed to the host as a grid
            ' double-click. Clicks at 0 and 800 ms edit; clicks at 0 and 200 ms double-click. A
            ' second click after 2 s counts as a new first click. ezfp_background_edit forces
            ' editing on the next click and is reset afterwards.
            vPageHTML.Append("      if (!EZFPTiming && !ezfp_background_edit){ ")
            vPageHTML.Append("          EZFPTiming = true; EZFPEditID = dataID; EZFPStartClick = +new Date(); EZFPEditTmr = setTimeout(function(){EZFPTiming = false;}, 2000);")
            vPageHTML.Append("      }else{")
            vPageHTML.Append("          clearTimeout(EZFPEditTmr); EZFPTiming = false; EZFPEndClick = +new Date(); ")
            vPageHTML.Append("          if(ezfp_background_edit || ((EZFPEndClick - EZFPStartClick) > 300 && EZFPEditID == dataID)){ ")
            vPageHTML.Append("              doEZFPEditEvent(1, dataID, $(this).children('.gezfp-editable-child').attr('data-position'), $(this).children('.gezfp-editable-child').attr('id'), $(this).children('.gezfp-editable-child').attr('data-type'), e); ")
            vPageHTML.Append("          }else{")
            vPageHTML.Append("              if((EZFPEndClick - EZFPStartClick) <= 300 && EZFPEditID == dataID){")
            vPageHTML.Append("                  window.external.doGridDoubleClickEvent();")
            vPageHTML.Append("              }")
            vPageHTML.Append("          }")
            vPageHTML.Append("          ezfp_background_edit = false; ")
            vPageHTML.Append("      } ")
            vPageHTML.Append("  })")
        Else
            vPageHTML.Append("  $('body')")
        End If
        ' The same slow-second-click test for div.ezfp-editable, keyed by the element's id. This
        ' handler has no quick double-click branch, so a fast second click does nothing here.
        vPageHTML.Append(".on('click', 'div.ezfp-editable', function(e){ ")

        vPageHTML.Append("  if (!EZFPTiming && !ezfp_background_edit){ ")
        vPageHTML.Append("  EZFPTiming = true; EZFPEditID = $(this).attr('id'); EZFPStartClick = +new Date(); EZFPEditTmr = setTimeout(function(){EZFPTiming = false;}, 2000);")
        vPageHTML.Append("  }else{ ")
        vPageHTML.Append("  clearTimeout(EZFPEditTmr); EZFPTiming = false; EZFPEndClick = +new Date(); if(ezfp_background_edit || ((EZFPEndClick - EZFPStartClick) > 300 && EZFPEditID == $(this).attr('id'))){ ")
        vPageHTML.Append("      ezfp_background_edit = false; ")
        ' Opens the editor with command 1, passing the clicked element's id as the target div. The
        ' attributes sent follow the same per-type choice as doHideEZFPInput, so open and commit
        ' refer to the same object.
        If is_video Then
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-catnum'), 0, $(this).attr('id'), 0); ")
        ElseIf is_image_category Then
            vPageHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
            vPageHTML.Append("  if(ezfpcatnum == '0'){ ")
            vPageHTML.Append("      window.external.doSetImageObjectContext(1); ")
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-position'), $(this).attr('data-root'), $(this).attr('id'), 0); ")
            vPageHTML.Append("  } else { ")
            vPageHTML.Append("      window.external.doSetImageObjectContext(0); ")
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-catnum'), 0, $(this).attr('id'), 0); ")
            vPageHTML.Append("  }")
        ElseIf is_video_folder Then
            vPageHTML.Append("  var ezfpcatnum = $(this).parents('div.hvitem').last().attr('data-catnum');")
            vPageHTML.Append("  if(ezfpcatnum == '0'){ ")
            vPageHTML.Append("      window.external.doSetVideoObjectContext(1); ")
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-position'), $(this).attr('data-root'), $(this).attr('id'), 0); ")
            vPageHTML.Append("  } else { ")
            vPageHTML.Append("      window.external.doSetVideoObjectContext(0); ")
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-catnum'), 0, $(this).attr('id'), 0); ")
            vPageHTML.Append("  }")
        ElseIf is_video_category Then
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-position'), 0, $(this).attr('id'), 0); ")
        Else
            vPageHTML.Append("      window.external.doEZFPEditableInput(1, $(this).attr('data-id'), $(this).attr('data-position'), $(this).attr('id'), $(this).attr('data-type')); ")
        End If
        vPageHTML.Append("      $('#ezfp-editable-input').focus(); ")
        vPageHTML.Append("      $('#ezfp-editable-input').select(); ")
        vPageHTML.Append("      e.preventDefault();  ")
        vPageHTML.Append("      e.stopPropagation();  ")
        vPageHTML.Append("}} ")
        ' Clicks inside the input are consumed so they do not reach the ezfp-editable handler and
        ' restart the click timing.
        vPageHTML.Append("  }).on('click', '#ezfp-editable-input', function(e){ ")
        vPageHTML.Append("      e.preventDefault();  ")
        vPageHTML.Append("      e.stopPropagation(); ")
        ' On focus, any pending hide is cancelled and host keyboard shortcuts are turned off while
        ' typing. The input also registers a one-off document mousedown that blurs it when the
        ' user presses anywhere outside it.
        vPageHTML.Append("  }).on('focus', '#ezfp-editable-input', function(e){ ")
        vPageHTML.Append("      EZFPNoBlurEvent = false; ")
        vPageHTML.Append("      clearEZFPInputTmr(); ")
        vPageHTML.Append("      window.external.toggleKeyboardShortcuts(0); ")
        vPageHTML.Append("      window.external.doToggleInputFieldFocus(1, 'ezfp-editable-input'); ")
        vPageHTML.Append("      var $input = $(this); ")

        vPageHTML.Append("              $(document).on(""mousedown"", function(e2) { ")
        vPageHTML.Append("                  if( !$(e2.target).is( $input )) { ")
        vPageHTML.Append("                      $input.trigger(""blur""); ")
        vPageHTML.Append("                      $(this).off(e2); ")
        vPageHTML.Append("                  } ")
        vPageHTML.Append("              }); ")
        ' Opening the context menu would blur the input; this flag keeps that blur from committing
        ' the edit.
        vPageHTML.Append("  }).on('contextmenu', '#ezfp-editable-input', function(e){ ")
        vPageHTML.Append("      EZFPNoBlurEvent = true; ")
        ' Blur commits the value after 100 ms unless a context menu or a key press has just set
        ' the suppression flag.
        vPageHTML.Append("  }).on('blur', '#ezfp-editable-input', function(e){ ")
        vPageHTML.Append("      if(!EZFPNoBlurEvent){initEZFPInputTmr($(this), 1);}")
        ' Any keyup clears the suppression flag. Enter (13) then commits and Escape (27) cancels.
        ' Both set the flag again, so the blur that follows hiding the input does not schedule a
        ' second close.
        vPageHTML.Append("  }).on('keyup', '#ezfp-editable-input', function(e){ ")
        vPageHTML.Append("EZFPNoBlurEvent = false; ")
        vPageHTML.Append("switch (e.which) {    ")
        vPageHTML.Append("  case 13: ")
        vPageHTML.Append("	    EZFPNoBlurEvent = true; ")
        vPageHTML.Append("	    e.preventDefault(); ")
        vPageHTML.Append("      initEZFPInputTmr($(this), 1); ")
        vPageHTML.Append("	    break; ")
        vPageHTML.Append("  case 27: ")
        vPageHTML.Append("	    EZFPNoBlurEvent = true; ")
        vPageHTML.Append("	    e.preventDefault(); ")
        vPageHTML.Append("      initEZFPInputTmr($(this), 0); ")
        vPageHTML.Append("	    break; ")
        vPageHTML.Append("}")
        vPageHTML.Append("  }); ")

        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Declared without an As clause, so the form's menu-input visibility comes back as a boxed
    ''' Boolean typed Object.
    ''' </summary>
    Public Function isMenuInputVisible()
        Return menuInputOptions.Visible
    End Function

    ''' <summary>
    ''' Emits the breadcrumb click handler for the video pages. data-idx -1 calls
    ''' doMovieNavigate(33), and 2000 and 2001 step the video history back and forward. Any other
    ''' index, including a non-numeric one that parseInt turns into NaN, reaches the default branch.
    ''' There idx is passed to doNavigateVideosBack as the raw attribute string, with 0 for mtype 1
    ''' and 1 for mtype 2. For any other mtype, the default branch only breaks.
    ''' </summary>
    Private Sub doAddVideoBreadCrumbListeners(ByRef vPageHTML As System.Text.StringBuilder, ByVal mtype As Integer, Optional bypassScriptTag As Boolean = False)


        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If

        vPageHTML.Append("  $('body').on('click', 'span.ezfp-breadcrumb-menu-itm, li.ezfp-breadcrumb-menu-itm', function(){ ")
        vPageHTML.Append("      var idx = $(this).attr('data-idx'); ")

        vPageHTML.Append("switch (parseInt(idx)) {    ")
        vPageHTML.Append("  case -1: ")

        vPageHTML.Append("          window.external.doMovieNavigate(33); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  case 2000: ")
        vPageHTML.Append("          window.external.doNavigateVideoHistory(-1); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  case 2001: ")
        vPageHTML.Append("          window.external.doNavigateVideoHistory(1); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  default: ")
        Select Case mtype
            Case 1
                vPageHTML.Append("  window.external.doNavigateVideosBack(idx, 0); ")
            Case 2
                vPageHTML.Append("  window.external.doNavigateVideosBack(idx, 1); ")
        End Select
        vPageHTML.Append("	    break; ")
        vPageHTML.Append("  } ")

        vPageHTML.Append("  }); ")


        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If

    End Sub
    ''' <summary>
    ''' Image counterpart of the video breadcrumb handler: -1 goes to the picture home, 2000 and
    ''' 2001 step the image history, and other indexes go to doNavigateImagesBack with a mode of 0
    ''' or 1 chosen by mtype. For any other mtype, the default branch only breaks.
    ''' </summary>
    Private Sub doAddImageBreadCrumbListeners(ByRef vPageHTML As System.Text.StringBuilder, ByVal mtype As Integer, Optional bypassScriptTag As Boolean = False)


        If Not bypassScriptTag Then
            vPageHTML.Append("<script type='text/javascript'>")
            vPageHTML.Append("$(document).ready(function() { ")
        End If

        vPageHTML.Append("  $('body').on('click', 'span.ezfp-breadcrumb-menu-itm, li.ezfp-breadcrumb-menu-itm', function(){ ")
        vPageHTML.Append("      var idx = $(this).attr('data-idx'); ")

        vPageHTML.Append("switch (parseInt(idx)) {    ")
        vPageHTML.Append("  case -1: ")

        vPageHTML.Append("          window.external.doHomePictures(); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  case 2000: ")
        vPageHTML.Append("          window.external.doNavigateImageHistory(-1); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  case 2001: ")
        vPageHTML.Append("          window.external.doNavigateImageHistory(1); ")
        vPageHTML.Append("          break; ")

        vPageHTML.Append("  default: ")
        Select Case mtype
            Case 1
                vPageHTML.Append("  window.external.doNavigateImagesBack(idx, 0); ")
            Case 2
                vPageHTML.Append("  window.external.doNavigateImagesBack(idx, 1); ")
        End Select
        vPageHTML.Append("	    break; ")
        vPageHTML.Append("  } ")

        vPageHTML.Append("  }); ")


        If Not bypassScriptTag Then
            vPageHTML.Append("  }); ")
            vPageHTML.Append("</script>")
        End If

    End Sub

    ''' <summary>
    ''' Fills the folder-filter dropdown by running script directly in the page, not by appending to
    ''' HTML. mtype 0 uses the video folders and WebBrowser1, and mtype 1 uses the image folders and
    ''' WebBrowser2; any other value does nothing. The appended call reads ddData, so the text
    ''' returned by parseDDSlickData must define that variable.
    ''' </summary>
    Public Sub initFilterFolderOption(ByVal mtype As Integer)
        Dim result As System.Text.StringBuilder = New System.Text.StringBuilder

        Select Case mtype
            Case 0
                ' The wait message is shown only above 50 folders, so 51 shows it and 50 does not.
                ' A Nothing list shows no message but is still passed to
                ' buildCategoryFolderFilterOptions.
                If Not IsNothing(EZFPFilterCategoryFolder_Videos.folders) AndAlso EZFPFilterCategoryFolder_Videos.folders.Count > 50 Then
                    displayStatus(EZFP_PLEASE_WAIT)
                End If
                result.Append(parseDDSlickData(buildCategoryFolderFilterOptions(EZFPFilterCategoryFolder_Videos.folders), 2))
                result.Append(" delay_ezfp_filter_folder_option(ddData);")
                execJSScript(WebBrowser1, result.ToString)
                ' The same count test clears the status afterwards, so a message is cleared only
                ' when one was shown.
                If Not IsNothing(EZFPFilterCategoryFolder_Videos.folders) AndAlso EZFPFilterCategoryFolder_Videos.folders.Count > 50 Then
                    displayStatus("")
                End If
            Case 1
                ' Same flow as the video case, using the image folder list and the second browser
                ' control.
                If Not IsNothing(EZFPFilterCategoryFolder_Images.folders) AndAlso EZFPFilterCategoryFolder_Images.folders.Count > 50 Then
                    displayStatus(EZFP_PLEASE_WAIT)
                End If
                result.Append(parseDDSlickData(buildCategoryFolderFilterOptions(EZFPFilterCategoryFolder_Images.folders), 2))
                result.Append(" delay_ezfp_filter_folder_option(ddData);")
                execJSScript(WebBrowser2, result.ToString)
                If Not IsNothing(EZFPFilterCategoryFolder_Images.folders) AndAlso EZFPFilterCategoryFolder_Images.folders.Count > 50 Then
                    displayStatus("")
                End If

        End Select
    End Sub


End Class
