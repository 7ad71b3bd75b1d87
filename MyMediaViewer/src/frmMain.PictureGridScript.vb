' Appends to the page being built the markup and script for a picture list shown as a SlickGrid
' table, with each row one item and each column one property. The column list comes from
' g_pictureGridColumnParams, which is read three times in the same order: once for the column
' definitions and once in each of the two row-mapping loops, so that grid fields and JSON fields
' match. At page load, the script fetches rows from picgridsource.json, builds the grid inside the
' success handler, and passes sorting, resizing, reordering, hiding, selection and double-clicks
' to the host object exposed as window.external. It also declares global JavaScript functions that
' the host calls later to reload data, change selection, update cells and re-mark the sorted
' column.
Imports System.Data.SqlServerCe
Imports System.Text
Imports ExpTreeLib
Imports System.Data.OleDb
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports SharpCompress
Imports Ionic.Zip
Imports System.Security.Permissions
Imports MadMilkman.Ini
Imports System.Math
Imports System.IO.Path
Imports WMPLib
Imports System.Data.Common
Imports System.Text.RegularExpressions.Regex
Imports TAFactory.IconPack
Imports TAFactory.IconPack.IconPack
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Picture Grid"

    ''' <summary>
    ''' Builds one self-contained script block into pageHTML, which depends on jQuery and the
    ''' SlickGrid DataView, Grid, RowSelectionModel, HeaderMenu and AutoTooltips being loaded in the
    ''' same page. Nothing is run here; the emitted JavaScript runs when the page loads in the
    ''' browser.
    ''' </summary>
    Public Sub doBuildPictureGrid(ByRef pageHTML As StringBuilder)
        ' The sort key and direction are read once and only used to mark the sorted column header
        ' when the page is first built; later sort changes go through doUpdateSortedColumn in the
        ' page instead.
        Dim sortparams As mediaSort = getImageSortKeyParams()
        ' frsl is set again before each append instead of once, so no append depends on whatever
        ' value an earlier call left in it.
        Dim frsl As Boolean = True
        ' The grid container is always emitted, but it is only displayed when imagePageView is 3.
        ' In other views the grid is still built, just hidden, and it sits at an absolute offset
        ' of 70px from the top.
        appendToStringBuilder(frsl, pageHTML, "<div style='position:absolute; top:70px; display:" & IIf(imagePageView = 3, "inline", "none") & ";' id=""gridcontainer"" class='gridcontainer-border'></div> ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    <script type='text/javascript'> ")
        ' Each formatted cell asks the host for its content, passing the column id, the row's id
        ' and its itemnum. Any exception from the host call is swallowed and the cell shows an
        ' empty string.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     function contentFormatter(row, cell, value, columnDef, dataContext) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var columndatavalue = ''; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         try{ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             columndatavalue = window.external.picturegrid_doRenderColumnData(columnDef.id, dataContext.id, dataContext.itemnum); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }catch(e){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        return columndatavalue; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "} ")
        ' contexttype records whether the last right-click was on a header (1) or on a cell (2),
        ' and bypassSelectEvent suppresses the host selection callbacks while it is non-zero. Both
        ' are globals so host-called functions can read and set them.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var contexttype = 0; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var bypassSelectEvent = 0; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var dataView = new Slick.Data.DataView(); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var slickdata = []; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var grid; ")
        ' columns is assigned without var, so it is a page global. It always keeps every column,
        ' hidden ones included; the grid itself is only given the visible subset.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    columns = [ ")
        Dim i As Integer = 0
        ' The counter puts a comma before every column object except the first, so the emitted
        ' array has no trailing comma. For three columns it emits {…},{…},{…}.
        For Each c In g_pictureGridColumnParams
            With c.Value
                i += 1 : If i > 1 Then frsl = True : appendToStringBuilder(frsl, pageHTML, ",")
                frsl = False : appendToStringBuilder(frsl, pageHTML, "{")
                frsl = False : appendToStringBuilder(frsl, pageHTML, "id: """ & .columnId & """, ")
                frsl = False : appendToStringBuilder(frsl, pageHTML, "field: """ & .columnId & """, ")

                Select Case .columnId
                    ' thumb, id and irating are data-only columns: they get only id, field, names
                    ' and visibility 0, and no width, formatter or CSS class. isValidColumn also
                    ' rejects these ids, so no menu can show them.
                    Case "thumb", "id", "irating"
                        frsl = False : appendToStringBuilder(frsl, pageHTML, "name: """ & .columnName & """, ")
                        frsl = False : appendToStringBuilder(frsl, pageHTML, "keyname: """ & .columnName & """ ")
                        frsl = False : appendToStringBuilder(frsl, pageHTML, ",visibility: 0 ")
                    Case Else
                        ' The sorted column's name starts with a ▲ (&#9650;) or ▼ (&#9660;)
                        ' entity, followed by two &nbsp; before the column name.
                        ' doUpdateSortedColumn removes these exact entity strings, so the two must
                        ' stay the same.
                        frsl = False : appendToStringBuilder(frsl, pageHTML, "name: """ & IIf(sortparams.key = .columnId, IIf(sortparams.asc = True, "&#9650;", "&#9660;"), "") & " &nbsp;&nbsp;" & .columnName & """, ")
                        ' columnWidth is written into the script unquoted, so it has to be a plain
                        ' number for the emitted array to parse.
                        frsl = False : appendToStringBuilder(frsl, pageHTML, "width: " & .columnWidth & "")
                        ' Only the column that matches the current sort key gets the highlighted
                        ' header class; doUpdateSortedColumn later moves this class between
                        ' columns.
                        If sortparams.key = .columnId Then frsl = True : appendToStringBuilder(frsl, pageHTML, ",headerCssClass: ""header-sorted-column"" ")

                        ' itemnum is rendered straight from its field value, while every other
                        ' visible column goes through contentFormatter and so through the host.
                        ' The id case here can't be reached because id is already handled by the
                        ' outer Case.
                        Select Case .columnId
                            Case "itemnum", "id"
                            Case Else : frsl = False : appendToStringBuilder(frsl, pageHTML, ",formatter: contentFormatter ")

                        End Select
                        Select Case .columnId
                            ' filename and title are the only cells marked gezfp-editable. They
                            ' are also the columns, along with thumbnail, where a double-click is
                            ' not passed to the host.
                            Case "filename", "title" : frsl = True : appendToStringBuilder(frsl, pageHTML, ",cssClass: ""cell-align-left gezfp-editable"" ")
                            Case "itemnum", "filedate", "filesize", "dimensions", "addeddate" : frsl = True : appendToStringBuilder(frsl, pageHTML, ",cssClass: ""cell-align-right"" ")
                            Case "thumbnail" : frsl = True : appendToStringBuilder(frsl, pageHTML, ",cssClass: ""cell-align-center gimage-cell"" ")
                            Case Else : frsl = True : appendToStringBuilder(frsl, pageHTML, ",cssClass: ""cell-align-left"" ")
                        End Select
                        ' keyname holds the plain column name without the arrow entity or &nbsp;
                        ' padding, for menu titles that have to read cleanly.
                        frsl = False : appendToStringBuilder(frsl, pageHTML, ",keyname: """ & .columnName & """ ")
                        ' The thumbnail column is always made visible, whatever its stored
                        ' visibility. Its Hide menu item is also disabled in onBeforeMenuShow, so
                        ' it can't be hidden from the page.
                        If .columnId.Equals("thumbnail") = True Then
                            frsl = False : appendToStringBuilder(frsl, pageHTML, ",visibility: 1 ")
                        Else
                            ' Only the exact value "hidden" hides a column; any other stored
                            ' value, including an empty one, makes it visible.
                            Select Case .columnVisibility
                                Case "hidden" : frsl = False : appendToStringBuilder(frsl, pageHTML, ",visibility: 0 ")
                                Case Else : frsl = False : appendToStringBuilder(frsl, pageHTML, ",visibility: 1 ")
                            End Select
                        End If
                End Select

                frsl = False : appendToStringBuilder(frsl, pageHTML, "}")
            End With
        Next
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          ]; ")
        ' Rows are 160px high so thumbnail images fit. Column reordering is on, and reorders are
        ' reported back through onColumnsReordered.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          options = { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            enableCellNavigation: true, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            syncColumnCellResize: true, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            enableColumnReorder: true ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            ,rowHeight: 160 ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }; ")

        ' Each column gets its own new header menu object with Sort ascending, Sort descending,
        ' Auto-fit and a Hide entry. The Hide entry's command is just 'HIDE:'; the column id is
        ' added when the command fires, and its title is filled in each time the menu opens.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    for (var i = 0; i < columns.length; i++) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        columns[i].header = { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          menu: { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            items: [ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                iconCssClass: ""icon-sort-asc"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                title: ""Sort ascending"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                command: ""ASC"" ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              }, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                iconCssClass: ""icon-sort-desc"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                title: ""Sort descending"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                command: ""DESC"" ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                ,spacer: true ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              }, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                iconCssClass: ""icon-none"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                title: ""Auto-fit columns"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                command: ""FIT"" ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                ,spacer: true ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              }, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                iconCssClass: ""icon-none"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                title: ""hide"", ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                command: ""HIDE:"" ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "              } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            ] ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        }; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      } ")

        ' The whole grid setup runs inside the success callback of the data request, so when the
        ' request fails the error handler does nothing and no grid is created.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      $(function () {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    $.ajax({ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      url: 'picgridsource.json', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      contentType: 'application/json; charset=utf-8', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      dataType:'json', ")
        ' The request is synchronous, so the page stays blocked until picgridsource.json has been
        ' fetched and parsed.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      async: false, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      type:'GET', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      success: function(data){ ")
        ' Each JSON row is copied into a new object that keeps only the configured column fields,
        ' in column order. With columns id and filename, this emits slickdata[i] = { id:
        ' data[i].id, filename: data[i].filename }; fields not in the column list are dropped.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          for (var i=0;i<data.length;i++){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                slickdata[i] = {")
        i = 0
        For Each c In g_pictureGridColumnParams
            With c.Value
                i += 1 : If i > 1 Then frsl = True : appendToStringBuilder(frsl, pageHTML, ",")
                frsl = False : appendToStringBuilder(frsl, pageHTML, "                  " & .columnId & ": data[i]." & .columnId & "")
            End With
        Next
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                };")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }")

        ' The DataView keys items by their id property, so each JSON row needs a unique id field,
        ' which in turn requires an id column in the column list.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     dataView.setItems(slickdata); ")

        ' The grid first receives every column, then doSetVisibleColumns below narrows it down to
        ' the visible ones.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    grid = new Slick.Grid(""#gridcontainer"", dataView, columns, options); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    grid.setSelectionModel(new Slick.RowSelectionModel()); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    var headerMenuPlugin = new Slick.Plugins.HeaderMenu({}); ")
        ' The SHOWALL test comes before SHOW because 'SHOWALL' also contains 'SHOW'. Both branches
        ' forward the command unchanged with 1; SHOW commands already carry their column id, as in
        ' 'SHOW:filesize'.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        headerMenuPlugin.onCommand.subscribe(function(e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          if (args.command == 'FIT'){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             grid.autosizeColumns(); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             saveGridColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }else if (args.command.indexOf('SHOWALL') > -1){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridToggleColumn(args.command, 1); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }else if (args.command.indexOf('SHOW') > -1){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridToggleColumn(args.command, 1); ")
        ' Hide commands are sent as 'HIDE:' plus the column id, for example 'HIDE:filesize', with
        ' 0 as the new visibility.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }else if (args.command.indexOf('HIDE') > -1){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridToggleColumn(args.command + args.column.id, 0); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }else{ ")
        ' Anything else, which means ASC or DESC, asks the host to sort by this column in that
        ' direction.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridSort(args.column.id, args.command); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        }); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        grid.registerPlugin(headerMenuPlugin); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        grid.registerPlugin( new Slick.AutoTooltips({ enableForHeaderCells: true }) ); ")

        ' doSetVisibleColumns is declared later at script top level, but function declarations are
        ' hoisted, so it is already defined when this runs.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    doSetVisibleColumns(); ")

        ' The menu object belongs to its column, so entries added on an earlier opening are still
        ' there. Every entry whose command contains 'SHOW', including SHOWALL, is removed first,
        ' looping backwards so that splice does not skip the item after each removed one.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     headerMenuPlugin.onBeforeMenuShow.subscribe(function(e, args) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var menu = args.menu;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = menu.items.length - 1; i >= 0; i--) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (menu.items[i].command.indexOf('SHOW') > -1){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     menu.items.splice(i, 1);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")

        ' A Show entry is added for each hidden column that isValidColumn accepts. The hasmenuitem
        ' check keeps the same column from being added twice in one pass.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     if (isValidColumn(columns[i].id) == true){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             if (columns[i].visibility == 0){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 var hasmenuitem = 0;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 jQuery.each(menu.items, function (index, command) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                     if (command.command == 'SHOW:' + columns[i].id){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                         hasmenuitem = 1;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                         return false;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                     }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             if (hasmenuitem == 0){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 menu.items.push({")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 iconCssClass: 'icon-none',")
        ' keyname is used here because name may carry the sort arrow entity and &nbsp; padding.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 title: 'Show \'' + columns[i].keyname + '\'',")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 command: 'SHOW:' + columns[i].id")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")

        ' Every time the menu opens, the Hide entry is renamed for the column it belongs to. For
        ' the thumbnail column the entry is disabled, which matches the thumbnail being forced
        ' visible.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             jQuery.each(menu.items, function (index, command) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (command.command == 'HIDE:'){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     command.title = 'Hide \'' + args.column.keyname + '\'';")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     if (args.column.id == 'thumbnail'){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             command.disabled = true;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }")
        ' Sorting is disabled in the menus of the thumbnail, tags, title and itemnum columns. A
        ' plain header click on these columns still calls the host sort with an empty direction.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (args.column.id == 'thumbnail' || args.column.id == 'tags'  || args.column.id == 'title' || args.column.id == 'itemnum'){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     if (command.command == 'ASC' || command.command == 'DESC'){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         command.disabled = true;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             });")

        ' Show all columns is appended on every opening after the old copy was removed above, so
        ' it always appears exactly once and at the end.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 menu.items.push({")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 iconCssClass: 'icon-none',")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 title: 'Show all columns',")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 command: 'SHOWALL'")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                                 });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     });")
        ' A column resize drag ends with a header click. resizeevent lets that one click be
        ' ignored rather than sorting, and any header click clears the flag again.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      var resizeevent = false; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onHeaderClick.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         if (resizeevent == false){ ")
        ' An empty direction is passed, so the host decides the direction for a plain header
        ' click.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridSort(args.column.id, """"); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         resizeevent = false;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        ' After a drag reorder, the full columns array is rebuilt first, and then every column,
        ' hidden ones included, is reported to the host with its new zero-based position.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onColumnsReordered.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         updateColumnOrder();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridColumnReorder(columns[i].id, i);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        ' A header right-click and a cell right-click each leave a different contexttype for the
        ' host to read through getContextType. The value stays set until the next right-click.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onHeaderContextMenu.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         contexttype = 1;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onContextMenu.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         contexttype = 2;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onColumnsResized.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         resizeevent = true;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         resizeMe();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         saveGridColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        ' The column under the pointer is looked up from the grid's visible columns. Double-clicks
        ' on thumbnail, title or filename are ignored; any other cell tells the host, which then
        ' works from the current selection.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onDblClick.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var columnid = grid.getColumns()[grid.getCellFromEvent(e).cell].id; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     switch(columnid){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'thumbnail':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'title':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'filename':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             break;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         default: ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             window.external.doGridDoubleClickEvent();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             break;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")
        ' While bypassSelectEvent is non-zero, selection changes made by host-called functions
        ' don't call back into the host. Otherwise the host gets one call per selected row index
        ' and then one completion call with the comma-separated rows, for example '2,5'.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      grid.onSelectedRowsChanged.subscribe(function (e, args) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             if (bypassSelectEvent == 0){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 var selectedIndexes = grid.getSelectedRows();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 jQuery.each(selectedIndexes, function (index, value) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     var item = dataView.getItemByIdx(value);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     window.external.picturegrid_doGridItemSelectionEvent(value); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 window.external.picturegrid_doGridItemSelectionEventComplete(args.rows.toString()); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      }); ")

        ' Only the visible columns' widths are sent, one call per column, and the host is then
        ' asked to save the column data.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      function saveGridColumns(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var cols = grid.getColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < cols.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.picturegrid_doGridColumnResize(cols[i].id, cols[i].width); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         window.external.picturegrid_doSaveGridColumnData(); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "      } ")

        ' Hidden columns keep their slots, and the visible slots are filled in the grid's new
        ' order. With columns [A,B(hidden),C,D] and the grid reordered to [D,A,C], the result is
        ' [D,B,A,C]: A's slot takes D, B stays, C's slot takes A, and D's slot takes C.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         function updateColumnOrder() { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            var current = grid.getColumns().slice(0); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            var ordered = new Array(columns.length); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            for (var i = 0; i < ordered.length; i++) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "               if ( grid.getColumnIndex(columns[i].id) === undefined ) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                  ordered[i] = columns[i]; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "               } else { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                  ordered[i] = current.shift(); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "               } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "            columns = ordered; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         } ")
        ' The canvas is resized after all handlers are attached, and the host then reapplies its
        ' own selection to the new grid.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.resizeCanvas(); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     window.external.picturegrid_doHighlightSelectedRowsinGrid();")

        frsl = True : appendToStringBuilder(frsl, pageHTML, "     }, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     error: function(request, status, error){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     }); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "}) ")
        ' The visible set is rebuilt from each column's visibility flag, and setColumns re-renders
        ' the headers, so this also shows name changes made in columns.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    function doSetVisibleColumns() { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       var visibleColumns = []; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             if (columns[i].visibility == 1){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 visibleColumns.push(columns[i]);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.setColumns(visibleColumns);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    }  ")

        ' Returns false for the data-only ids thumb, id, checksum, bookmarks and irating, and true
        ' for every other id.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    function isValidColumn(columnid) {  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     var valid = false; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     switch(columnid){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'thumb':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'id':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'checksum':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'bookmarks':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         case 'irating':")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             break;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         default: ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             valid = true;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                             break;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     return valid;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    }  ")

        ' The column matching columnid, or every valid column when columnid is 'ALL', takes
        ' visibility v. Only valid columns are passed to the grid, so the five data-only ids are
        ' never shown after this call.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    function doToggleColumnVisibility(columnid, v) {  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       var visibleColumns = [];")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             if (isValidColumn(columns[i].id) == true){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (columns[i].id == columnid || columnid == 'ALL'){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     columns[i].visibility = v;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (columns[i].visibility == 1){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                     visibleColumns.push(columns[i]);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.setColumns(visibleColumns);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    }  ")

        ' idx is a row position in the current DataView order, not an item id.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    function doScrollRowIntoView(idx) {  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          grid.scrollRowIntoView(idx);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    }  ")


        ' Adds idx to the current selection or removes it from it. The bypass flag is not set
        ' here, so the change reaches the host unless doSetBypassSelectEvent was called first. The
        ' grid only scrolls when a row is being selected and scrollintoview is 1.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    function doToggleRowSelection(idx, isselected, scrollintoview) {  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       var selectedRows = grid.getSelectedRows();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       if (isselected == 1){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          selectedRows = selectedRows.concat(idx);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       }else{")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          selectedRows = selectedRows.filter(function(index) {return index != idx;});")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       }  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       grid.setSelectedRows(selectedRows);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       if (isselected == 1 && scrollintoview == 1){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          grid.scrollRowIntoView(idx);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "       }  ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    }  ")


        ' Reloads the rows with the same synchronous request and the same field mapping as the
        ' page load. slickdata is emptied before the request, so it stays empty if the request
        ' fails.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doAddGridData(init){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         slickdata = []; ")

        frsl = True : appendToStringBuilder(frsl, pageHTML, "    $.ajax({ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      url: 'picgridsource.json', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      contentType: 'application/json; charset=utf-8', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      dataType:'json', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      async: false, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      type:'GET', ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                      success: function(data){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          for (var i=0;i<data.length;i++){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                slickdata[i] = {")
        i = 0
        For Each c In g_pictureGridColumnParams
            With c.Value
                i += 1 : If i > 1 Then frsl = True : appendToStringBuilder(frsl, pageHTML, ",")
                frsl = False : appendToStringBuilder(frsl, pageHTML, "                  " & .columnId & ": data[i]." & .columnId & "")
            End With
        Next
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                };")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          }")

        ' With init 1, rows are added one at a time to the items already in the DataView, and the
        ' DataView rejects a row whose id is already there. With any other value, the whole item
        ' list is replaced.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         if (init == 1){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             for (var j=0;j<slickdata.length;j++){dataView.addItem(slickdata[j]);}")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }else{ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             dataView.setItems(slickdata); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         } ")
        ' invalidate and render redraw every row, and doSetVisibleColumns then reapplies the
        ' column visibility.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.invalidate();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.render();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         doSetVisibleColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     }, ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     error: function(request, status, error){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "     }); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' id is used to remove the item from the DataView, while idx is the display row to redraw.
        ' The caller must give both for the same row.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function deleteRowById(id, idx){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             dataView.deleteItem(id);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             grid.invalidateRow(idx);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             grid.render();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' The change is made between beginUpdate and endUpdate so the DataView refreshes once. If
        ' id is not found, item is undefined and the assignment throws; the catch then calls
        ' endUpdate so the DataView is not left in update mode.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function updateRowDataById(id, columnname, columnvalue){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 try{ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 dataView.beginUpdate();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 var item = dataView.getItemById(id);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 item[columnname] = columnvalue;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 dataView.updateItem(id, item);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 dataView.endUpdate();")
        ' The row to redraw is taken as itemnum minus one. For example, an item with itemnum 8
        ' redraws display row 7, which is only right while itemnum equals the row position plus
        ' one.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 grid.invalidateRow(item['itemnum'] - 1);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 grid.render();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 }catch(e){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 dataView.endUpdate();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Returns the first entry of the grid's selected row list, or -1 when nothing is selected.
        ' That entry is the first in selection order, not always the lowest index.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function getIndexOfSelectedRow(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var selectedIndex = -1;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var selectedIndexes = grid.getSelectedRows();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             jQuery.each(selectedIndexes, function (index, value) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 selectedIndex = value;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 return false;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             return selectedIndex;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Reads one field of the row at display position idx. An idx outside the DataView leaves
        ' item undefined, and the read throws.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function getRowDataByIndex(idx, columnname){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var item = dataView.getItemByIdx(idx);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             return item[columnname];")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function getSelectedGridRowsCount(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var selectedIndexes = grid.getSelectedRows();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             return selectedIndexes.length;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Clearing the selection still fires onSelectedRowsChanged, so the host gets a completion
        ' call with an empty list unless bypassSelectEvent is set.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doClearSelectedRows(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             grid.setSelectedRows([]);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' idx has to be a string of comma-separated row indexes. For example, '3,7,12' selects
        ' rows 3, 7 and 12. When bse is 1, the host callbacks are held back only while the
        ' selection changes, and the flag always ends at 0, even if it was set beforehand.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doSelectRowByIndex(idx, scrollintoview, bse){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         bypassSelectEvent = bse;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var rows = [];")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var idxs = idx.split(',');")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             jQuery.each(idxs, function (index, value) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 rows.push(parseInt(value));")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             });")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.setSelectedRows(rows);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         bypassSelectEvent = 0;")
        ' parseInt reads only the leading number, so for '3,7,12' the grid scrolls to row 3, the
        ' first index in the string.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         if (scrollintoview == 1){grid.scrollRowIntoView(parseInt(idx));}")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Lets the host keep callbacks suppressed across several calls, for example around
        ' doToggleRowSelection, until it passes 0 again.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doSetBypassSelectEvent(bse){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         bypassSelectEvent = bse;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Selects every row index in the DataView that was not selected. With 5 rows and rows
        ' [1,3] selected, the new selection is [0,2,4], and that list is then also sent directly
        ' to the host.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doInvertSelectedGridRows(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          var selectedRows = grid.getSelectedRows();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          var rows = [];")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "          for (var i = 0; i < dataView.getLength(); i++) { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             if ( jQuery.inArray(i, selectedRows) == -1 ) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 rows.push(i);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "           }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.setSelectedRows(rows);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         window.external.picturegrid_doGridItemSelectionEventComplete(rows.toString()); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Selects indexes 0 up to the row count minus one. The host hears about it only through
        ' onSelectedRowsChanged, so nothing is sent while bypassSelectEvent is set.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doSelectAllGridRows(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var rows = [];")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < dataView.getLength(); i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             rows.push(i);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.setSelectedRows(rows);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' Unlike the Auto-fit menu command, this does not send or save the new widths.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doAutoFitColumns(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         grid.autosizeColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' p holds a row index and a value separated by a colon. For '4:123', row 4 is selected and
        ' scrolled into view with host callbacks enabled, and then r and '123' are passed to the
        ' host's rating call.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doSetRowRating(r, p){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var params = p.split(':');")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             doSelectRowByIndex(params[0], 1, 0);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             window.external.doSetContentRating(r, params[1]);")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")


        ' document.createStyleSheet only exists in older Internet Explorer document modes. Other
        ' engines get a link element appended to the head instead.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function loadStyleSheet(src){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         if (document.createStyleSheet) document.createStyleSheet(src); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         else { ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         var stylesheet = document.createElement('link'); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         stylesheet.href = src; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         stylesheet.rel = 'stylesheet'; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         stylesheet.type = 'text/css'; ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         document.getElementsByTagName('head')[0].appendChild(stylesheet); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         } ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")


        ' The host reads this after a right-click to tell a header menu (1) from a cell menu (2).
        ' It is 0 until the first right-click.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function getContextType(){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         return contexttype;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")


        ' Removes both arrow entities from every column name, leaving the &nbsp; padding, then
        ' puts the arrow back on the sorted column only. Any sorder other than 'ASC' gets the down
        ' arrow.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        function doUpdateSortedColumn(columnId, sorder){ ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             var cname = columns[i].name;")
        ' For example, '&#9650; &nbsp;&nbsp;Size' becomes ' &nbsp;&nbsp;Size' here. If Size is the
        ' sorted column with 'DESC', it then becomes '&#9660; &nbsp;&nbsp;Size'.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             cname = cname.replace('&#9650;', ''); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             cname = cname.replace('&#9660;', ''); ")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             if (columns[i].id == columnId){")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 if (sorder == 'ASC'){columns[i].name = '&#9650;' + cname;}else{columns[i].name = '&#9660;' + cname;}")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 columns[i].headerCssClass = 'header-sorted-column';")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             }else{")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 columns[i].name = cname;")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "                 columns[i].headerCssClass = '';")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "             }")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         }")
        ' Calling setColumns again is what makes the changed names and header classes show in the
        ' rendered headers.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "         doSetVisibleColumns();")
        frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")

        ' updateNiceScrollCSS is only emitted when smooth scrolling is turned on in settings, so
        ' any host call to it has to check the same setting or the call fails in the page.
        If frmSettings.chkSmoothScrolling.Checked = True Then
            frsl = True : appendToStringBuilder(frsl, pageHTML, "        function updateNiceScrollCSS(backColor, borderColor, cursorColor){ ")
            ' Each nicescroll rail gets the background colour, and its first child, the cursor,
            ' gets a 1px solid border and its own colour.
            frsl = True : appendToStringBuilder(frsl, pageHTML, "         $('.nicescroll-rails').each(function(){")
            frsl = True : appendToStringBuilder(frsl, pageHTML, "             $(this).css('background-color', backColor);")
            frsl = True : appendToStringBuilder(frsl, pageHTML, "             $(this).children(':first').css({'border-color': borderColor,'border-width':'1px','border-style':'solid'});")
            frsl = True : appendToStringBuilder(frsl, pageHTML, "             $(this).children(':first').css('background-color', cursorColor);")
            frsl = True : appendToStringBuilder(frsl, pageHTML, "         }); ")
            frsl = True : appendToStringBuilder(frsl, pageHTML, "        } ")
        End If

        ' The script block is closed only after every function has been declared, so the handlers
        ' set up at load time can call any of them.
        frsl = True : appendToStringBuilder(frsl, pageHTML, "    </script> ")


    End Sub

#End Region

End Class
