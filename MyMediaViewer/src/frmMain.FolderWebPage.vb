' Builds a complete HTML page that hosts a jQuery Fancytree folder tree for one of four modes
' (browsing video folders, browsing picture folders, and their two settings counterparts), writes
' it to a fixed temp file, and points the matching WebBrowser control at it. The tree reports user
' actions back to the host through window.external calls: lazy expansion, selection, Delete key
' and option-icon clicks. It also defines top-level JavaScript functions the host can call by
' name. Page-level flags link the handlers: ezfp_clearingtreenodes and ezfp_bypassselectionevent
' mute selection reporting during programmatic changes, and ezfp_lazyloaddata and ezfp_forceexpand
' carry state from lazyLoad or doUpdateNodeDataByKey into loadChildren. Options chosen at build
' time (mode, JSON loading, smooth scrolling, a pending category) are baked into the script, so
' changing any of them means calling the builder again.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.SqlServerCe
Imports System.Data.SqlServerCe.SqlCeException
Imports System.Text
Imports System.Text.Encoding

Partial Public Class frmMain
    Inherits EZFPExtendedForm
#Region "Methods"
    ''' <summary>
    ''' Assembles the page line by line into sbuilt. mtype picks the tree options and handlers, and
    ''' loadfromJSON decides whether the tree gets an AJAX source. For an mtype outside the four
    ''' handled modes the markup is still built, but the final Select writes no file and navigates
    ''' nothing.
    ''' </summary>
    Public Sub doBuildFolderWebPage(mtype As Integer, Optional loadfromJSON As Boolean = False)
        Dim sbuilt As New System.Text.StringBuilder
        doCreateEZFPFancyTreeCustomCSS(False, False)
        ' Only the second-to-last argument varies between modes. It is True just for videofolders
        ' and picturefolders and False for the two settings trees.
        appendToStringBuilder(True, sbuilt, doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, False, "", True, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, False, False, False, False, False, (mtype = mediaTypes.videofolders Or mtype = mediaTypes.picturefolders), False))
        ' The base skin is linked first and the mode-specific skin after it, so the later file
        ' wins wherever both set the same rule with equal specificity.
        appendToStringBuilder(True, sbuilt, "<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.css' rel='stylesheet' type='text/css'/>")
        Select Case mtype
            Case mediaTypes.videofolders, mediaTypes.picturefolders
                ' The two browsing modes use the eazyflixpix1 overlay; every other mode, including
                ' both settings trees, falls to the Else overlay.
                appendToStringBuilder(True, sbuilt, "<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix1.css' rel='stylesheet' type='text/css'/>")
            Case Else
                appendToStringBuilder(True, sbuilt, "<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css' rel='stylesheet' type='text/css'/>")
        End Select
        ' Fancytree is a jQuery plugin, so jQuery must already be on the page from the header
        ' before this script tag runs.
        appendToStringBuilder(True, sbuilt, "<script type='text/javascript' src='../plugins/fancytree/jquery.fancytree-all.js'></script>")
        appendToStringBuilder(True, sbuilt, "    <script type='text/javascript'> ")
        ' Set true while code deselects nodes itself. The browsing-mode select handler returns
        ' early while it is set, so those programmatic deselections are not reported to the host a
        ' second time.
        appendToStringBuilder(True, sbuilt, "        var ezfp_clearingtreenodes = false; ")
        ' Raised by lazyLoad and consumed by loadChildren, so doFolderNodeSubfolders is called
        ' once after a lazily fetched child list has arrived, not after every load.
        appendToStringBuilder(True, sbuilt, "        var ezfp_lazyloaddata = false; ")
        ' Set by doUpdateNodeDataByKey before a forced reload, so loadChildren re-expands a node
        ' that was already open when its data was refreshed.
        appendToStringBuilder(True, sbuilt, "        var ezfp_forceexpand = false; ")
        ' Only read here, in the settings-mode loadChildren handler. When it is true there, each
        ' finished load expands the whole tree.
        appendToStringBuilder(True, sbuilt, "        var ezfp_expandshowsall = false; ")
        ' Raised only around the setSelected call in toggleNodeSelected. It lets the host change a
        ' settings-movie checkbox without the select handler calling doToggleSelectVideoFolder
        ' back.
        appendToStringBuilder(True, sbuilt, "        var ezfp_bypassselectionevent = false; ")
        ' Holds the code computed by the browsing-mode select handler for the last selected node.
        ' The host reads it through getNodeContextMenu.
        appendToStringBuilder(True, sbuilt, "        var nodecontextmenu = 1; ")
        ' The tree setup, initial sizing and optional smooth-scroll hookup run inside this ready
        ' handler, so #tree exists in the DOM before Fancytree binds to it.
        appendToStringBuilder(True, sbuilt, "        $(document).ready(function () {  ")
        ' Each mode case opens the options object and leaves "source: $.ajax({ url" unfinished.
        ' The shared lines after End Select close that call, so any new case must stop at the same
        ' point. The settings cases first emit drag-enter script through doAddDragEnterEvent.
        If loadfromJSON = True Then
            Select Case mtype
                Case mediaTypes.videofolders
                    ' selectMode 2 lets several nodes be checked independently. The settings-movie
                    ' tree uses 3, where checking a parent cascades to its children, and the
                    ' settings-picture tree uses 1 with no checkboxes.
                    appendToStringBuilder(True, sbuilt, " $('#tree').fancytree({checkbox: true, selectMode: 2, ")
                    appendToStringBuilder(True, sbuilt, "     source: $.ajax({ ")
                    appendToStringBuilder(True, sbuilt, "                      url: 'vidfoldersource.json', ")
                Case mediaTypes.settingsmoviefolders
                    doAddDragEnterEvent(sbuilt, mediaTypes.settingsmoviefolders, True)
                    appendToStringBuilder(True, sbuilt, " $('#tree').fancytree({checkbox: true, selectMode: 3, ")
                    appendToStringBuilder(True, sbuilt, "     source: $.ajax({ ")
                    appendToStringBuilder(True, sbuilt, "                      url: 'vidfoldersourcemain.json', ")
                Case mediaTypes.picturefolders
                    appendToStringBuilder(True, sbuilt, " $('#tree').fancytree({checkbox: true, selectMode: 2, ")
                    appendToStringBuilder(True, sbuilt, "     source: $.ajax({ ")
                    appendToStringBuilder(True, sbuilt, "                      url: 'picfoldersource.json', ")
                Case mediaTypes.settingspicturefolders
                    doAddDragEnterEvent(sbuilt, mediaTypes.settingspicturefolders, True)
                    appendToStringBuilder(True, sbuilt, " $('#tree').fancytree({checkbox: false, selectMode: 1, ")
                    appendToStringBuilder(True, sbuilt, "     source: $.ajax({ ")
                    appendToStringBuilder(True, sbuilt, "                      url: 'picfoldersourcemain.json', ")
            End Select
            ' Fancytree accepts the jQuery AJAX promise as its source and builds the top level
            ' from the JSON array it resolves to.
            appendToStringBuilder(True, sbuilt, "                      contentType: 'application/json; charset=utf-8', ")
            appendToStringBuilder(True, sbuilt, "                      dataType:'json' ")
            appendToStringBuilder(True, sbuilt, "             }) ")
        Else
            ' Without JSON the tree starts with no source. Every option appended later begins with
            ' a leading comma, so this opening must leave the object literal open with no trailing
            ' comma.
            appendToStringBuilder(True, sbuilt, "             $('#tree').fancytree({selectMode: 2 ")
        End If
        If loadfromJSON = True Then
            Select Case mtype
                Case mediaTypes.settingsmoviefolders, mediaTypes.settingspicturefolders
                    ' A non-blank pending category makes the settings tree open on it after init.
                    ' For example, a value of Movies emits expandNodeByCategory("Movies"). The
                    ' global is cleared right after, so the next rebuild does not jump to the same
                    ' category again.
                    If g_selectedNodeCategory.Trim.Length > 0 Then
                        appendToStringBuilder(True, sbuilt, "             , init: function(event, data) { ")
                        appendToStringBuilder(True, sbuilt, "                 expandNodeByCategory(""" & g_selectedNodeCategory & """);")
                        appendToStringBuilder(True, sbuilt, "             } ")
                        g_selectedNodeCategory = ""
                    End If
            End Select
        End If
        ' loadChildren runs after a node's children finish loading, including lazy loads. It
        ' re-expands first if asked, then notifies the host, then resets both flags so the next
        ' unrelated load starts clean.
        appendToStringBuilder(True, sbuilt, "             , loadChildren: function(event, data){ ")
        appendToStringBuilder(True, sbuilt, "                 if (ezfp_forceexpand == true){")
        appendToStringBuilder(True, sbuilt, "                     data.node.setExpanded(); ")
        appendToStringBuilder(True, sbuilt, "                 } ")
        appendToStringBuilder(True, sbuilt, "                 if (ezfp_lazyloaddata == true){")
        appendToStringBuilder(True, sbuilt, "                     window.external.doFolderNodeSubfolders(); ")
        appendToStringBuilder(True, sbuilt, "                 } ")
        appendToStringBuilder(True, sbuilt, "                 ezfp_lazyloaddata = false;")
        appendToStringBuilder(True, sbuilt, "                 ezfp_forceexpand = false;")
        If loadfromJSON = True Then
            Select Case mtype
                Case mediaTypes.settingsmoviefolders, mediaTypes.settingspicturefolders
                    ' Only the settings trees get this step, so in those modes any load can
                    ' cascade into expanding every node while ezfp_expandshowsall is true.
                    appendToStringBuilder(True, sbuilt, "                 if(ezfp_expandshowsall){")
                    appendToStringBuilder(True, sbuilt, "                     expandcollapseAllNodes(true); ")
                    appendToStringBuilder(True, sbuilt, "                 } ")
            End Select
        End If
        appendToStringBuilder(True, sbuilt, "             } ")
        ' lazyLoad marks the load so loadChildren will notify the host, then asks the host to
        ' prepare the child data before handing Fancytree a URL to fetch. window.external calls
        ' run synchronously, so the host method has returned before data.result is assigned and
        ' fetched. node.tooltip carries the folder path throughout this script.
        appendToStringBuilder(True, sbuilt, "             , lazyLoad: function(event, data){ ")
        appendToStringBuilder(True, sbuilt, "                 ezfp_lazyloaddata = true;")
        appendToStringBuilder(True, sbuilt, "                 var nodetitle = data.node.title; ")
        Select Case mtype
            Case mediaTypes.videofolders
                ' The mode value is concatenated into the script as its integer, so the host
                ' receives a plain number identifying which tree raised the call.
                appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(data.node); ")
                appendToStringBuilder(True, sbuilt, "                 window.external.displayStatus('Loading...'); ")
                ' Nodes whose class string holds 'ezfpfolderonlyview' go to the folders-only host
                ' method, which gets no root argument. The status text is set before the host call
                ' and cleared after it.
                appendToStringBuilder(True, sbuilt, "                 if (data.node.extraClasses.indexOf('ezfpfolderonlyview') > 0){ ")
                appendToStringBuilder(True, sbuilt, "                     window.external.videoFoldersOnly_doFolderVidExpanded(data.node.tooltip, " & mediaTypes.videofolders & "); ")
                appendToStringBuilder(True, sbuilt, "                 } else {")
                appendToStringBuilder(True, sbuilt, "                     window.external.doFolderVidExpanded(data.node.tooltip, " & mediaTypes.videofolders & ", rootnode); ")
                appendToStringBuilder(True, sbuilt, "                 } ")
                ' The browsing trees reuse one fixed JSON file for every expansion, so each lazy
                ' load reads whatever the host has just written for that node.
                appendToStringBuilder(True, sbuilt, "                 data.result = {url: 'vidfoldersource.json'}; ")
                appendToStringBuilder(True, sbuilt, "                 window.external.displayStatus(''); ")
            Case mediaTypes.settingsmoviefolders
                appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(data.node); ")
                appendToStringBuilder(True, sbuilt, "                 window.external.doFolderVidExpanded(data.node.tooltip, " & mediaTypes.settingsmoviefolders & ", rootnode); ")
                ' The settings trees ask the host for a URL per node instead, passing 0 for movies
                ' and 1 for pictures, so separate expansions do not share one file name.
                appendToStringBuilder(True, sbuilt, "                 data.result = {url: window.external.getUniqueJSONurl(data.node.tooltip, 0)}; ")
            Case mediaTypes.picturefolders
                appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(data.node); ")
                appendToStringBuilder(True, sbuilt, "                 window.external.displayStatus('Loading...'); ")
                appendToStringBuilder(True, sbuilt, "                 if (data.node.extraClasses.indexOf('ezfpfolderonlyview') > 0){ ")
                appendToStringBuilder(True, sbuilt, "                     window.external.imageFoldersOnly_doFolderPicExpanded(data.node.tooltip, " & mediaTypes.picturefolders & "); ")
                appendToStringBuilder(True, sbuilt, "                 } else {")
                appendToStringBuilder(True, sbuilt, "                     window.external.doFolderPicExpanded(data.node.tooltip, " & mediaTypes.picturefolders & ", rootnode); ")
                appendToStringBuilder(True, sbuilt, "                 } ")
                appendToStringBuilder(True, sbuilt, "                 data.result = {url: 'picfoldersource.json'}; ")
                appendToStringBuilder(True, sbuilt, "                 window.external.displayStatus(''); ")
            Case mediaTypes.settingspicturefolders
                appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(data.node); ")
                appendToStringBuilder(True, sbuilt, "                 window.external.doFolderPicExpanded(data.node.tooltip, " & mediaTypes.settingspicturefolders & ", rootnode); ")
                appendToStringBuilder(True, sbuilt, "                 data.result = {url: window.external.getUniqueJSONurl(data.node.tooltip, 1)}; ")
        End Select
        appendToStringBuilder(True, sbuilt, "             } ")
        ' With smooth scrolling on, expand and collapse change the content height, so the custom
        ' scrollbar is told to re-measure. The checkbox is read once at build time, so toggling it
        ' has no effect until the page is rebuilt.
        If frmSettings.chkSmoothScrolling.Checked = True Then
            appendToStringBuilder(True, sbuilt, "             , expand: function(event, data) { ")
            appendToStringBuilder(True, sbuilt, "                 $('ul.fancytree-container').getNiceScroll().resize();")
            appendToStringBuilder(True, sbuilt, "             } ")
            appendToStringBuilder(True, sbuilt, "             , collapse: function(event, data) { ")
            appendToStringBuilder(True, sbuilt, "                 $('ul.fancytree-container').getNiceScroll().resize();")
            appendToStringBuilder(True, sbuilt, "             } ")
        End If
        Select Case mtype
            Case mediaTypes.videofolders, mediaTypes.picturefolders
                ' A click on a title expands a node that has or may have children. If exactly one
                ' node is checked, every other checked node is cleared and reported to the host as
                ' 'click', and then the clicked node is toggled. Example: A checked, click B's
                ' title → A unchecked and reported false, then B becomes checked and the select
                ' handler reports it. With two or more nodes already checked, B is only toggled.
                ' Clicks on a checkbox skip this path, so they keep multi-select.
                appendToStringBuilder(True, sbuilt, "             , click: function(event, data) { ")
                appendToStringBuilder(True, sbuilt, "                 if( data.targetType === 'title' ){")
                appendToStringBuilder(True, sbuilt, "                     if( data.node.lazy == true || data.node.hasChildren() == true){")
                appendToStringBuilder(True, sbuilt, "                         if(!data.node.isExpanded()){data.node.toggleExpanded();}")
                appendToStringBuilder(True, sbuilt, "                     }")
                appendToStringBuilder(True, sbuilt, "                         var selNodes = data.tree.getSelectedNodes(); ")
                appendToStringBuilder(True, sbuilt, "                         if (selNodes.length == 1){")
                appendToStringBuilder(True, sbuilt, "                             ezfp_clearingtreenodes = true; ")
                appendToStringBuilder(True, sbuilt, "                             var selKeys = $.map(selNodes, function(node){")
                appendToStringBuilder(True, sbuilt, "                                 if (node != data.node){")
                appendToStringBuilder(True, sbuilt, "                                     node.setSelected(false);")
                appendToStringBuilder(True, sbuilt, "                                     var haschildren = false;")
                appendToStringBuilder(True, sbuilt, "                                     if( node.lazy == true || node.hasChildren() == true){")
                appendToStringBuilder(True, sbuilt, "                                         haschildren = true;")
                appendToStringBuilder(True, sbuilt, "                                     }")
                appendToStringBuilder(True, sbuilt, "                                     var rootnode = getRootNode(node); ")
                appendToStringBuilder(True, sbuilt, "                                     window.external.doUpdateFolderSelected(node.tooltip, false, node.extraClasses, haschildren, rootnode, 'click', node.key); ")
                appendToStringBuilder(True, sbuilt, "                                 }")
                appendToStringBuilder(True, sbuilt, "                             }); ")
                appendToStringBuilder(True, sbuilt, "                         }")
                appendToStringBuilder(True, sbuilt, "                         ezfp_clearingtreenodes = false; ")
                appendToStringBuilder(True, sbuilt, "                         data.node.toggleSelected();")
                appendToStringBuilder(True, sbuilt, "                 }")
                appendToStringBuilder(True, sbuilt, "             } ")
                ' Reports user selections unless a programmatic clear is in progress. When a node
                ' carrying 'ezfpselect' becomes selected, the first top-level node (for videos) or
                ' the first two (for pictures) are unchecked under the clearing flag. Their own
                ' select events therefore return early, and the flag is reset before continuing.
                appendToStringBuilder(True, sbuilt, "             , select: function(event, data) { ")
                appendToStringBuilder(True, sbuilt, "                 if (!ezfp_clearingtreenodes){ ")
                appendToStringBuilder(True, sbuilt, "                     var haschildren = false;")
                appendToStringBuilder(True, sbuilt, "                     if( data.node.lazy == true || data.node.hasChildren() == true){")
                appendToStringBuilder(True, sbuilt, "                         haschildren = true;")
                appendToStringBuilder(True, sbuilt, "                     }")
                appendToStringBuilder(True, sbuilt, "                 if (data.node.selected && data.node.extraClasses.indexOf('ezfpselect') < 0){ ")
                appendToStringBuilder(True, sbuilt, "                 }else if (data.node.selected && data.node.extraClasses.indexOf('ezfpselect') > 0){")
                Select Case mtype
                    Case mediaTypes.videofolders
                        appendToStringBuilder(True, sbuilt, "                     var fnode = data.tree.getFirstChild()")
                        appendToStringBuilder(True, sbuilt, "                     if (fnode.selected){ezfp_clearingtreenodes = true; fnode.setSelected(false);}")
                    Case mediaTypes.picturefolders
                        appendToStringBuilder(True, sbuilt, "                     var fnode = data.tree.getFirstChild()")
                        appendToStringBuilder(True, sbuilt, "                     if (fnode.selected){ezfp_clearingtreenodes = true; fnode.setSelected(false);}")
                        appendToStringBuilder(True, sbuilt, "                     var snode = fnode.getNextSibling()")
                        appendToStringBuilder(True, sbuilt, "                     if (snode.selected){ezfp_clearingtreenodes = true; snode.setSelected(false);}")
                End Select
                appendToStringBuilder(True, sbuilt, "                 }")
                appendToStringBuilder(True, sbuilt, "                 ezfp_clearingtreenodes = false; ")
                appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(data.node); ")
                ' indexOf here is a substring test on the space-separated class string, so a class
                ' whose name contains another listed name would match both. Nodes with
                ' 'ezfpnoselect' only get a context-menu code and are never reported to the host.
                appendToStringBuilder(True, sbuilt, "                     if( data.node.extraClasses.indexOf('ezfpnoselect') < 0){")
                appendToStringBuilder(True, sbuilt, "                         if( data.node.selected == true && data.node.extraClasses.indexOf('ezfpselect') > 0){ ")
                appendToStringBuilder(True, sbuilt, "                             nodecontextmenu = 1;")
                appendToStringBuilder(True, sbuilt, "                         }else{ ")
                ' The class checks run in order and the first match wins: folder or category → 1,
                ' playlist → 2, search → 3, recent search → 5, slideshow → 4, anything else → 0.
                ' Example: a node with 'ezfpcustomplaylist' yields 2 and is then reported with
                ' source 'select' and its key.
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomfolder') > -1 || data.node.extraClasses.indexOf('ezfpcustomcategory') > -1){nodecontextmenu = 1;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomplaylist') > -1){nodecontextmenu = 2;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomsearch') > -1){nodecontextmenu = 3;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomrecentsearch') > -1){nodecontextmenu = 5;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomslideshow') > -1){nodecontextmenu = 4;} else ")
                appendToStringBuilder(True, sbuilt, "                             { nodecontextmenu = 0;} ")
                appendToStringBuilder(True, sbuilt, "                         }")
                appendToStringBuilder(True, sbuilt, "                         window.external.doUpdateFolderSelected(data.node.tooltip, data.node.selected, data.node.extraClasses, haschildren, rootnode, 'select', data.node.key); ")
                appendToStringBuilder(True, sbuilt, "                     }else{ ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomfolder') > -1 || data.node.extraClasses.indexOf('ezfpcustomcategory') > -1){nodecontextmenu = 1;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomplaylist') > -1){nodecontextmenu = 2;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomsearch') > -1){nodecontextmenu = 3;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomrecentsearch') > -1){nodecontextmenu = 5;} else ")
                appendToStringBuilder(True, sbuilt, "                             if( data.node.extraClasses.indexOf('ezfpcustomslideshow') > -1){nodecontextmenu = 4;} else ")
                appendToStringBuilder(True, sbuilt, "                             { nodecontextmenu = 0;} ")
                appendToStringBuilder(True, sbuilt, "                     }")
                appendToStringBuilder(True, sbuilt, "                 } ")
                appendToStringBuilder(True, sbuilt, "                 } ")
            Case mediaTypes.settingsmoviefolders
                ' Key code 46 is the Delete key, which is passed to the host with the tree's mode.
                ' Returning false for every key stops Fancytree's own keyboard handling, so
                ' arrow-key navigation is off in this tree.
                appendToStringBuilder(True, sbuilt, "             , keydown: function(event, data) { ")
                appendToStringBuilder(True, sbuilt, "                 if( event.which === 46 ) {")
                appendToStringBuilder(True, sbuilt, "                     window.external.doTreeDeleteEvent(" & mediaTypes.settingsmoviefolders & ");")
                appendToStringBuilder(True, sbuilt, "                 }")
                appendToStringBuilder(True, sbuilt, "                 return false;")
                appendToStringBuilder(True, sbuilt, "             } ")
                ' In selectMode 3, unchecking a child can leave a stale 'fancytree-partsel' entry
                ' in the parent's extraClasses even after the parent's partsel flag is off. The
                ' entry is removed and the parent re-rendered so it no longer draws as partly
                ' checked, and then the change is reported to the host.
                appendToStringBuilder(True, sbuilt, "             , select: function(event, data) { ")
                appendToStringBuilder(True, sbuilt, "                 if (!ezfp_bypassselectionevent){")
                appendToStringBuilder(True, sbuilt, "                     var haschildren = false;")
                appendToStringBuilder(True, sbuilt, "                     if( data.node.lazy == true || data.node.hasChildren() == true){")
                appendToStringBuilder(True, sbuilt, "                         haschildren = true;")
                appendToStringBuilder(True, sbuilt, "                     }")
                appendToStringBuilder(True, sbuilt, "                     var parentnode = data.node.parent; ")
                appendToStringBuilder(True, sbuilt, "                     if (parentnode != null){ ")
                appendToStringBuilder(True, sbuilt, "                         if (!parentnode.partsel){ ")
                appendToStringBuilder(True, sbuilt, "                             if (parentnode.extraClasses.indexOf('fancytree-partsel') > -1){ ")
                appendToStringBuilder(True, sbuilt, "                                 parentnode.extraClasses = parentnode.extraClasses.replace('fancytree-partsel', ''); ")
                appendToStringBuilder(True, sbuilt, "                                 parentnode.renderStatus(); ")
                appendToStringBuilder(True, sbuilt, "                             } ")
                appendToStringBuilder(True, sbuilt, "                         } ")
                appendToStringBuilder(True, sbuilt, "                     } ")
                appendToStringBuilder(True, sbuilt, "                     window.external.doToggleSelectVideoFolder(data.node.tooltip, data.node.selected, haschildren, data.node.extraClasses); ")
                appendToStringBuilder(True, sbuilt, "                 }")
                appendToStringBuilder(True, sbuilt, "             } ")
            Case mediaTypes.settingspicturefolders
                ' The settings-picture tree gets the same Delete mapping and key suppression but
                ' has no select handler, since it has no checkboxes.
                appendToStringBuilder(True, sbuilt, "             , keydown: function(event, data) { ")
                appendToStringBuilder(True, sbuilt, "                 if( event.which === 46 ) {")
                appendToStringBuilder(True, sbuilt, "                     window.external.doTreeDeleteEvent(" & mediaTypes.settingspicturefolders & ");")
                appendToStringBuilder(True, sbuilt, "                 }")
                appendToStringBuilder(True, sbuilt, "                 return false;")
                appendToStringBuilder(True, sbuilt, "             } ")
        End Select
        ' Each branch opens with "})", which closes the Fancytree options object and the
        ' fancytree() call. The delegated jQuery handlers are then chained onto #tree, and the
        ' chain must end with "});".
        Select Case mtype
            Case mediaTypes.settingsmoviefolders, mediaTypes.settingspicturefolders
                Select Case mtype
                    Case mediaTypes.settingsmoviefolders
                        ' Only the settings-movie tree sets a hover tooltip on its checkboxes.
                        appendToStringBuilder(True, sbuilt, "             }).on('mouseenter', 'span.fancytree-checkbox', function(event){ ")
                        appendToStringBuilder(True, sbuilt, "                 $(this).attr('title','always refresh'); ")
                End Select
                ' Clicks on option icons rendered inside node titles pass an action code to the
                ' host. Both settings trees, pictures included, call the same
                ' doTreeVideoFolderOptions method.
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-removecategory', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(4); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-renamecategory', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(8); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-addfoldercategory', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(9); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-openfolder', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(1); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-changecategory', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(7); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-updatepath', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(2); ")
                appendToStringBuilder(True, sbuilt, "             }).on('click', 'span.ezfp-removefolder', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               window.external.doTreeVideoFolderOptions(3); ")
                ' Hovering a node shows its option strip and leaving hides it. The element id is
                ' the node key with the first occurrence of EZFP_CATEGORY swapped for 'CATEGORY';
                ' for example, EZFP_CATEGORY followed by Movies gives
                ' #CATEGORYMovies-ezfp-folder-options. Nodes marked 'ezfprootcategory' never show
                ' the strip, though mouseleave still hides by id.
                appendToStringBuilder(True, sbuilt, "             }).on('mouseenter', 'span.fancytree-node', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               var node = $.ui.fancytree.getNode(event); ")
                appendToStringBuilder(True, sbuilt, "               if (node.extraClasses.indexOf('ezfprootcategory') > -1){}else{$('#' + node.key.replace('" & EZFP_CATEGORY & "', 'CATEGORY') + '-ezfp-folder-options').css('visibility','visible');} ")
                appendToStringBuilder(True, sbuilt, "             }).on('mouseleave', 'span.fancytree-node', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               var node = $.ui.fancytree.getNode(event); ")
                appendToStringBuilder(True, sbuilt, "               $('#' + node.key.replace('" & EZFP_CATEGORY & "', 'CATEGORY') + '-ezfp-folder-options').css('visibility','hidden'); ")
                appendToStringBuilder(True, sbuilt, "             });")
            Case Else
                ' In the browsing trees, only 'ezfpnoselect' nodes have an edit-settings strip,
                ' and its id uses the key unchanged.
                appendToStringBuilder(True, sbuilt, "             }).on('mouseenter', 'span.fancytree-node', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               var node = $.ui.fancytree.getNode(event); ")
                appendToStringBuilder(True, sbuilt, "               if (node.extraClasses.indexOf('ezfpnoselect') > -1){$('#' + node.key + '-ezfp-editsettings-options').css('visibility','visible');} ")
                appendToStringBuilder(True, sbuilt, "             }).on('mouseleave', 'span.fancytree-node', function(event){ ")
                appendToStringBuilder(True, sbuilt, "               var node = $.ui.fancytree.getNode(event); ")
                appendToStringBuilder(True, sbuilt, "               if (node.extraClasses.indexOf('ezfpnoselect') > -1){$('#' + node.key + '-ezfp-editsettings-options').css('visibility','hidden');} ")
                appendToStringBuilder(True, sbuilt, "             }); ")
        End Select
        ' Sizes the container once on load. Later window resizes go through resizeMe.
        appendToStringBuilder(True, sbuilt, "         setTreeDimensions();")
        If frmSettings.chkSmoothScrolling.Checked = True Then
            ' The smooth-scroll setup is added inside the ready handler after the container has
            ' been sized.
            addNiceScrollParams(sbuilt, "ul.fancytree-container", True, True, False, -1, 10000, -1, "")
        End If
        ' The functions below sit at the top level of the script, outside the ready handler. That
        ' makes them globals that can be invoked by name from outside the page, for example
        ' through the WebBrowser document's InvokeScript.
        appendToStringBuilder(True, sbuilt, "        }); ")
        ' getParentList with default arguments lists the ancestors top-down, without the invisible
        ' system root or the node itself. The result is therefore the tooltip of the second-level
        ' ancestor. Example: for Category > Folder > Sub, the list for Sub is [Category, Folder]
        ' and the function returns Folder's tooltip. For Folder or Category the list is shorter
        ' than 2, so each returns its own tooltip.
        appendToStringBuilder(True, sbuilt, "        function getRootNode(subnode){ ")
        appendToStringBuilder(True, sbuilt, "                 var rootnode = subnode.tooltip;")
        appendToStringBuilder(True, sbuilt, "                 var pnodes = subnode.getParentList();")
        appendToStringBuilder(True, sbuilt, "                 if (pnodes.length > 1){ rootnode = pnodes[1].tooltip; }")
        appendToStringBuilder(True, sbuilt, "                 return rootnode;")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' These helpers act on the active (focused or last clicked) node, not on the checked
        ' nodes, so the host must make sure a node has been activated before calling them.
        appendToStringBuilder(True, sbuilt, "        function doOpenFolderNodeInExplorer(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             window.external.doOpenFolderNodeInExplorer(node.tooltip); ")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        function doMaintainFolderTags(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             window.external.doMaintainFolderTags(node.tooltip); ")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        function getActiveNodeText(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             return node.tooltip; ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Returns the second-level ancestor path of the active node, as defined by getRootNode.
        appendToStringBuilder(True, sbuilt, "        function getCategoryForSubFolder(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             return getRootNode(node); ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Counts unloaded lazy nodes as having children, because Fancytree's hasChildren returns
        ' undefined until a lazy node is loaded. Returns 1 or 0 rather than a boolean.
        appendToStringBuilder(True, sbuilt, "        function doesActiveNodeHaveChildren(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             if (node.hasChildren() || (node.isLazy() && typeof node.hasChildren() === 'undefined')){ ")
        appendToStringBuilder(True, sbuilt, "                 return 1;")
        appendToStringBuilder(True, sbuilt, "             } else { ")
        appendToStringBuilder(True, sbuilt, "                 return 0;")
        appendToStringBuilder(True, sbuilt, "             }")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        function isTopLevelNode(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             if(node.isTopLevel()){ ")
        appendToStringBuilder(True, sbuilt, "                 return 1;")
        appendToStringBuilder(True, sbuilt, "             } else { ")
        appendToStringBuilder(True, sbuilt, "                 return 0;")
        appendToStringBuilder(True, sbuilt, "             }")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        function isActiveNodeCategory(){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             if(node.extraClasses.indexOf('ezfpcustomcategory') > -1){ ")
        appendToStringBuilder(True, sbuilt, "                 return 1;")
        appendToStringBuilder(True, sbuilt, "             } else { ")
        appendToStringBuilder(True, sbuilt, "                 return 0;")
        appendToStringBuilder(True, sbuilt, "             }")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' With onlyIfHasNoChildren set, any lazy node is kept, even one already loaded with no
        ' children, along with any node that has children.
        appendToStringBuilder(True, sbuilt, "        function removeActiveNode(onlyIfHasNoChildren){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getActiveNode');")
        appendToStringBuilder(True, sbuilt, "             var removeNode = true; ")
        appendToStringBuilder(True, sbuilt, "             if (onlyIfHasNoChildren){ ")
        appendToStringBuilder(True, sbuilt, "                 if (node.hasChildren() || node.isLazy()){ ")
        appendToStringBuilder(True, sbuilt, "                     removeNode = false;")
        appendToStringBuilder(True, sbuilt, "                 }")
        appendToStringBuilder(True, sbuilt, "             }")
        appendToStringBuilder(True, sbuilt, "             if (removeNode){node.remove();} ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' The select event fires synchronously inside setSelected, so raising the bypass flag just
        ' around that call mutes only this change. An unknown key does nothing. The flag always
        ' ends false, so later user clicks are reported again.
        appendToStringBuilder(True, sbuilt, "        function toggleNodeSelected(nkey, toggle, bypassSelectedEvent){")
        appendToStringBuilder(True, sbuilt, "                 ezfp_bypassselectionevent = bypassSelectedEvent; ")
        appendToStringBuilder(True, sbuilt, "                 var selectnode = $('#tree').fancytree('getTree').getNodeByKey(nkey); ")
        appendToStringBuilder(True, sbuilt, "                 if (selectnode != null){ ")
        appendToStringBuilder(True, sbuilt, "                     selectnode.setSelected(toggle); ")
        appendToStringBuilder(True, sbuilt, "                 } ")
        appendToStringBuilder(True, sbuilt, "                 ezfp_bypassselectionevent = false; ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Activation and scrolling into view are delayed 500 ms. This gives an expansion started
        ' just before, as in expandNodeByCategory, time to render. activateKey looks the node up
        ' again by key when the timer fires.
        appendToStringBuilder(True, sbuilt, "        function doActivateShowNode(nkey){ ")
        appendToStringBuilder(True, sbuilt, "                 var selectnode = $('#tree').fancytree('getTree').getNodeByKey(nkey); ")
        appendToStringBuilder(True, sbuilt, "                 if (selectnode != null){ ")
        appendToStringBuilder(True, sbuilt, "                     setTimeout(function(){ ")
        appendToStringBuilder(True, sbuilt, "             " & vbTab & "        $('#tree').fancytree('getTree').activateKey(nkey); ")
        appendToStringBuilder(True, sbuilt, "             " & vbTab & "        selectnode.makeVisible(); ")
        appendToStringBuilder(True, sbuilt, "                     }, 500);")
        appendToStringBuilder(True, sbuilt, "                 } ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Records whether the node was already loaded and then forces a reload. loadChildren uses
        ' that record to re-expand. Example: an opened folder reloads and stays expanded, while a
        ' never-loaded one loads collapsed. The 'ezfprecentsearches' node is always left
        ' collapsed.
        appendToStringBuilder(True, sbuilt, "        function doUpdateNodeDataByKey(nkey){")
        appendToStringBuilder(True, sbuilt, "             var node = $('#tree').fancytree('getTree').getNodeByKey(nkey);")
        appendToStringBuilder(True, sbuilt, "             ezfp_forceexpand = node.isLoaded();")
        appendToStringBuilder(True, sbuilt, "             if (nkey == 'ezfprecentsearches'){ezfp_forceexpand = false;}")
        appendToStringBuilder(True, sbuilt, "             node.load(true); ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Visits every node below the invisible root. Expanding a lazy node triggers its lazyLoad,
        ' so expanding all can issue one host call per unloaded folder.
        appendToStringBuilder(True, sbuilt, "        function expandcollapseAllNodes(expand){ ")
        appendToStringBuilder(True, sbuilt, "             $('#tree').fancytree('getRootNode').visit(function(node){")
        appendToStringBuilder(True, sbuilt, "                 node.setExpanded(expand);")
        appendToStringBuilder(True, sbuilt, "             });")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Walks the tree depth-first and stops (return false) at the first node whose getRootNode
        ' result contains the category as a substring. That node is expanded and scheduled for
        ' activation. A top-level node returns its own tooltip, so one containing the text matches
        ' before its descendants. Errors are swallowed, so a missing category simply leaves the
        ' tree as it is.
        appendToStringBuilder(True, sbuilt, "        function expandNodeByCategory(category){ ")
        appendToStringBuilder(True, sbuilt, "             try{")
        appendToStringBuilder(True, sbuilt, "             $('#tree').fancytree('getRootNode').visit(function(node){")
        appendToStringBuilder(True, sbuilt, "                 var rootnode = getRootNode(node); ")
        appendToStringBuilder(True, sbuilt, "                 if (rootnode.indexOf(category) > -1){ ")
        appendToStringBuilder(True, sbuilt, "                     node.setExpanded(true); ")
        appendToStringBuilder(True, sbuilt, "                     doActivateShowNode(node.key);")
        appendToStringBuilder(True, sbuilt, "                     return false; ")
        appendToStringBuilder(True, sbuilt, "                 }")
        appendToStringBuilder(True, sbuilt, "             });")
        appendToStringBuilder(True, sbuilt, "             }catch(e){}")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Returns the code stored by the last browsing-mode select event. Before any selection it
        ' is the initial 1.
        appendToStringBuilder(True, sbuilt, "        function getNodeContextMenu(){")
        appendToStringBuilder(True, sbuilt, "             return nodecontextmenu; ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Unchecks every checked node under the clearing flag, so the browsing select handler
        ' reports none of it to the host. Arguments 1–4 spare the single node with the matching
        ' tooltip; for example, 2 leaves 'Favorite Images' checked. Any value other than 0–4
        ' unchecks nothing.
        appendToStringBuilder(True, sbuilt, "        function clearAllTreeNodes(isfavoritecheckednode){ ")
        appendToStringBuilder(True, sbuilt, "                     ezfp_clearingtreenodes = true; ")
        appendToStringBuilder(True, sbuilt, "                     var selNodes = $('#tree').fancytree('getTree').getSelectedNodes();")
        appendToStringBuilder(True, sbuilt, "                     var selKeys = $.map(selNodes, function(node){")
        appendToStringBuilder(True, sbuilt, "                         switch(isfavoritecheckednode){ ")
        appendToStringBuilder(True, sbuilt, "                         case 0: ")
        appendToStringBuilder(True, sbuilt, "                             node.setSelected(false);")
        appendToStringBuilder(True, sbuilt, "                             break;")
        appendToStringBuilder(True, sbuilt, "                         case 1: ")
        appendToStringBuilder(True, sbuilt, "                             if(node.tooltip != 'Favorite Videos'){node.setSelected(false);}")
        appendToStringBuilder(True, sbuilt, "                             break;")
        appendToStringBuilder(True, sbuilt, "                         case 2: ")
        appendToStringBuilder(True, sbuilt, "                             if(node.tooltip != 'Favorite Images'){node.setSelected(false);}")
        appendToStringBuilder(True, sbuilt, "                             break;")
        appendToStringBuilder(True, sbuilt, "                         case 3: ")
        appendToStringBuilder(True, sbuilt, "                             if(node.tooltip != 'Favorite Folders'){node.setSelected(false);}")
        appendToStringBuilder(True, sbuilt, "                             break;")
        appendToStringBuilder(True, sbuilt, "                         case 4: ")
        appendToStringBuilder(True, sbuilt, "                             if(node.tooltip != 'Quick Access'){node.setSelected(false);}")
        appendToStringBuilder(True, sbuilt, "                             break;")
        appendToStringBuilder(True, sbuilt, "                         }")
        appendToStringBuilder(True, sbuilt, "                     }); ")
        appendToStringBuilder(True, sbuilt, "                 ezfp_clearingtreenodes = false; ")
        appendToStringBuilder(True, sbuilt, "        } ")
        ' Keeps the tree container 8 px smaller than the window in each direction. Since body has
        ' no margin or padding and hides overflow, only the container scrolls.
        appendToStringBuilder(True, sbuilt, "        function setTreeDimensions(){$('ul.fancytree-container').height($(window).height() - 8); $('ul.fancytree-container').width($(window).width() - 8);}")
        ' The scrollbar re-measure line is emitted only if smooth scrolling was on at build time,
        ' matching the expand and collapse handlers.
        appendToStringBuilder(True, sbuilt, "        function resizeMe(){ ")
        appendToStringBuilder(True, sbuilt, "         setTreeDimensions(); ")
        If frmSettings.chkSmoothScrolling.Checked = True Then
            appendToStringBuilder(True, sbuilt, "         $('ul.fancytree-container').getNiceScroll().resize();")
        End If
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        $( window ).resize(function() { ")
        appendToStringBuilder(True, sbuilt, "             resizeMe();")
        appendToStringBuilder(True, sbuilt, "        });")
        If frmSettings.chkSmoothScrolling.Checked = True Then
            ' Restyles each scrollbar rail and its first child (the cursor) with the given
            ' colours. It exists only when smooth scrolling was enabled at build time, so calling
            ' it otherwise would fail.
            appendToStringBuilder(True, sbuilt, "        function updateNiceScrollCSS(backColor, borderColor, cursorColor){ ")
            appendToStringBuilder(True, sbuilt, "         $('.nicescroll-rails').each(function(){")
            appendToStringBuilder(True, sbuilt, "             $(this).css('background-color', backColor);")
            appendToStringBuilder(True, sbuilt, "             $(this).children(':first').css({'border-color': borderColor,'border-width':'1px','border-style':'solid'});")
            appendToStringBuilder(True, sbuilt, "             $(this).children(':first').css('background-color', cursorColor);")
            appendToStringBuilder(True, sbuilt, "         }); ")
            appendToStringBuilder(True, sbuilt, "        } ")
        End If
        ' Adds a stylesheet after load. It uses document.createStyleSheet where the browser
        ' provides it, and otherwise appends a link element to the head.
        appendToStringBuilder(True, sbuilt, "        function loadStyleSheet(src){ ")
        appendToStringBuilder(True, sbuilt, "        if (document.createStyleSheet) document.createStyleSheet(src); ")
        appendToStringBuilder(True, sbuilt, "        else { ")
        appendToStringBuilder(True, sbuilt, "        var stylesheet = document.createElement('link'); ")
        appendToStringBuilder(True, sbuilt, "        stylesheet.href = src; ")
        appendToStringBuilder(True, sbuilt, "        stylesheet.rel = 'stylesheet'; ")
        appendToStringBuilder(True, sbuilt, "        stylesheet.type = 'text/css'; ")
        appendToStringBuilder(True, sbuilt, "        document.getElementsByTagName('head')[0].appendChild(stylesheet); ")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "        } ")
        appendToStringBuilder(True, sbuilt, "    </script> ")
        appendToStringBuilder(True, sbuilt, "<style>")
        appendToStringBuilder(True, sbuilt, " html, body { width: 100%; height: 100%; overflow: hidden; padding: 0; margin: 0;}")
        appendToStringBuilder(True, sbuilt, "</style>")
        appendToStringBuilder(True, sbuilt, "</head>")
        ' The colour values are placed after a literal '#', so they must be bare hex digits
        ' without their own leading '#'.
        appendToStringBuilder(True, sbuilt, "<body class='default' style='background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & ";'> ")
        Select Case mtype
            Case mediaTypes.settingsmoviefolders, mediaTypes.settingspicturefolders
                ' Only the settings trees get the drop overlay, pairing with the drag-enter script
                ' added before their tree setup.
                doAddDropOverlay(sbuilt, 2, True)
        End Select
        ' Starts hidden, and nothing in this page's script shows it.
        appendToStringBuilder(True, sbuilt, "            <div id='tree-refresh' style='margin:10px 15px; display: none;'>Refreshing...</div>")
        appendToStringBuilder(True, sbuilt, "            <div id='tree'>")
        appendToStringBuilder(True, sbuilt, "            </div>")
        appendToStringBuilder(True, sbuilt, "</body></html>")
        ' Each mode has its own fixed file name, so a rebuild overwrites the previous page. The
        ' relative '../plugins' and JSON URLs resolve against LocalAppDataTempFolder, which means
        ' the plugins folder must sit in that folder's parent. The browsing modes mask their panel
        ' before navigating; the settings modes load into frmSettings' browsers instead.
        Select Case mtype
            Case mediaTypes.videofolders
                doMaskDisplayForNavigate(wbFolderVids, pnlFolderVids, Me, Nothing, 0)
                QuickWriteFile(LocalAppDataTempFolder & "\foldervids.htm", sbuilt.ToString, False, False)
                wbFolderVids.Navigate(LocalAppDataTempFolder & "\foldervids.htm")
            Case mediaTypes.settingsmoviefolders
                QuickWriteFile(LocalAppDataTempFolder & "\foldervidsmain.htm", sbuilt.ToString, False, False)
                frmSettings.wbSettingsFolderVids.Navigate(LocalAppDataTempFolder & "\foldervidsmain.htm")
            Case mediaTypes.picturefolders
                doMaskDisplayForNavigate(wbFolderPics, pnlFolderPics, Me, Nothing, 0)
                QuickWriteFile(LocalAppDataTempFolder & "\folderpics.htm", sbuilt.ToString, False, False)
                wbFolderPics.Navigate(LocalAppDataTempFolder & "\folderpics.htm")
            Case mediaTypes.settingspicturefolders
                QuickWriteFile(LocalAppDataTempFolder & "\folderpicsmain.htm", sbuilt.ToString, False, False)
                frmSettings.wbSettingsFolderPics.Navigate(LocalAppDataTempFolder & "\folderpicsmain.htm")
        End Select
        ' The page text has already been written to disk at this point, so the buffer is emptied.
        sbuilt.Clear()
    End Sub
#End Region
End Class
